''' <summary>
''' A 90x25 "Backup" button, Alt+B, showing Main.IC.BtBackup_A; if assigning the image throws, the
''' button has no image.
''' </summary>
Public Class bsBtBackup: Inherits BtZentevel
	Sub New()
		Name = "BtBackup"
		Width = 90
		Height = 25
		Text = "&Backup"
		Try
			Image = Main.IC.BtBackup_A
		Catch
		End Try
	End Sub
End Class 
