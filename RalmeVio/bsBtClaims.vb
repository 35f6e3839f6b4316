''' <summary>
''' A 90x25 "Claims" button, Alt+C, showing Main.IC.BtClaims_A; any error while setting the image is
''' ignored.
''' </summary>
Public Class bsBtClaims : Inherits BtZentevel
	Sub New()		
		Name = "BtClaims"
		Width = 90
		Height = 25
		Text = "&Claims"
		Try
			Image = Main.IC.BtClaims_A
		Catch
		End Try
	End Sub 
End Class 
