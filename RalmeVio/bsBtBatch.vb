''' <summary>
''' A 90x25 "Batch" button, Alt+B, showing Main.IC.BtBatch_A; any error while setting the image is
''' ignored.
''' </summary>
Public Class bsBtBatch: Inherits BtZentevel
	Sub New()		
		Name = "BtBatch"
		Width = 90
		Height = 25
		Text = "&Batch"
		Try
			Image = Main.IC.BtBatch_A
		Catch
		End Try
	End Sub 
End Class 
