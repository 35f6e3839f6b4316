''' <summary>
''' A 90x25 "Receipt" button, Alt+R, showing Main.IC.BtReceipt_A; any error while setting the image
''' is ignored.
''' </summary>
Public Class bsBtReceipt : Inherits BtZentevel
	Sub New()
		Name = "BtReceipt"
		Width = 90
		Height = 25
		Text = "&Receipt"
		Try
			Image = Main.IC.BtReceipt_A
		Catch
		End Try
	End Sub
End Class
