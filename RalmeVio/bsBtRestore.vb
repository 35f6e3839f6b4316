''' <summary>
''' A 90x25 "Restore" button, Alt+R, showing Main.IC.BtRestore_A; any error while setting the image
''' is ignored.
''' </summary>
Public Class bsBtRestore : Inherits BtZentevel
	Sub New()		
		Name = "BtRestore"
		Width = 90
		Height = 25
		Text = "&Restore"
		Try
			Image = Main.IC.BtRestore_A
		Catch
		End Try
	End Sub 
End Class 
