''' <summary>
''' A 90x25 "Find" button, Alt+F, showing Main.IC.BtFind_A; any error while setting the image is
''' ignored.
''' </summary>
Public Class bsBtFind : Inherits BtZentevel
	Sub New()		
		Name = "BtFind"
		Width = 90
		Height = 25
		Text = "&Find"
		Try
			Image = Main.IC.BtFind_A
		Catch
		End Try
	End Sub 
End Class 
