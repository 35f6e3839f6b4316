''' <summary>
''' A 90x25 "Next" button, Alt+N, showing Main.IC.BtNext_A; any error while setting the image is
''' ignored.
''' </summary>
Public Class bsBtNext : Inherits BtZentevel
	Sub New()		
		Name = "BtNext"
		Width = 90
		Height = 25
		Text = "&Next"
		Try
			Image = Main.IC.BtNext_A
		Catch
		End Try
	End Sub 
End Class 
