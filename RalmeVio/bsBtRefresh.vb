''' <summary>
''' A 90x25 "Refresh" button, Alt+R, showing Main.IC.BtRefresh_A; any error while setting the image
''' is ignored.
''' </summary>
Public Class bsBtRefresh : Inherits BtZentevel
	Sub New()		
		Name = "BtRefresh"
		Width = 90
		Height = 25
		Text = "&Refresh"
		Try
			Image = Main.IC.BtRefresh_A
		Catch
		End Try
	End Sub 
End Class 
