''' <summary>
''' A 90x25 "Login" button, Alt+L, showing Main.IC.BtLogin_A; any error while setting the image is
''' ignored.
''' </summary>
Public Class bsBtLogin : Inherits BtZentevel
	Sub New()		
		Name = "BtLogin"
		Width = 90
		Height = 25
		Text = "&Login"
		Try
			Image = Main.IC.BtLogin_A
		Catch
		End Try
	End Sub 
End Class 
