''' <summary>
''' A 90x25 "Setup" button, Alt+S, showing Main.IC.BtSetup_A; any error while setting the image is
''' ignored.
''' </summary>
Public Class bsBtSetup : Inherits BtZentevel
	Sub New()		
		Name = "BtSetup"
		Width = 90
		Height = 25
		Text = "&Setup"
		Try
			Image = Main.IC.BtSetup_A
		Catch
		End Try
	End Sub 
End Class
