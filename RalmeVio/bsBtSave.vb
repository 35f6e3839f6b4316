''' <summary>
''' A 90x25 "Save" button, Alt+S, showing Main.IC.BtSave_A; any error while setting the image is
''' ignored.
''' </summary>
Public Class bsBtSave : Inherits BtZentevel
	Sub New()		
		Name = "BtSave"
		Width = 90
		Height = 25
		Text = "&Save"
		Try
			Image = Main.IC.BtSave_A
		Catch
		End Try
	End Sub 
End Class 
