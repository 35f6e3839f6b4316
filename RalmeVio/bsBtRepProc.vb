''' <summary>
''' A wider 145x25 button labelled "Repeat Claim", Alt+R, showing Main.IC.BtRepProc_A; image errors
''' are ignored.
''' </summary>
Public Class bsBtRepProc : Inherits BtZentevel
	Sub New()		
		Name = "BtRepProc"
		Width = 145
		Height = 25
		Text = "&Repeat Claim"
		Try
			Image = Main.IC.BtRepProc_A
		Catch
		End Try
	End Sub 
End Class 
