''' <summary>
''' A narrow 30x25 button with no text, showing only Main.IC.BtRight_A; any error while setting the
''' image is ignored.
''' </summary>
Public Class bsBtRight : Inherits BtZentevel
	Sub New()		
		Name = "BtRight"
		Width = 30
		Height = 25
		Try
			Image = Main.IC.BtRight_A
		Catch
		End Try
	End Sub 
End Class 
