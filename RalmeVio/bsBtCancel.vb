''' <summary>
''' A 90x25 "Cancel" button, Alt+C, showing Main.IC.BtCancel_A; any error while setting the image is
''' ignored.
''' </summary>
Public Class bsBtCancel : Inherits BtZentevel
	Sub New()
		Name = "BtCancel"
		Width = 90
		Height = 25
		Text = "&Cancel"
		Try
			Image = Main.IC.BtCancel_A
		Catch
		End Try
	End Sub
End Class 
