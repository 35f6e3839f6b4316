''' <summary>
''' A 90x25 "Add" button, Alt+A, showing image Main.IC.BtAdd_A; if loading the image throws, it is
''' ignored.
''' </summary>
Public Class bsBtAdd: Inherits BtZentevel
	Sub New()		
		Name = "BtAdd"
		Width = 90
		Height = 25
		Text = "&Add"
		Try
			Image = Main.IC.BtAdd_A
		Catch
		End Try
	End Sub 
End Class
