''' <summary>
''' A narrow 30x25 button with no text, showing only Main.IC.BtLeft_A; any error while setting the
''' image is ignored.
''' </summary>
Public Class bsBtLeft : Inherits BtZentevel
	Sub New()		
		Name = "BtLeft"
		Width = 30
		Height = 25

		Try
			Image = Main.IC.BtLeft_A
		Catch
		End Try
	End Sub 
End Class 
