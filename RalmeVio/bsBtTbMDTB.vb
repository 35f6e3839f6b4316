''' <summary>
''' Sets up a fixed-size 80×40 button with a caption and, when its image loads, a top-centered icon.
''' </summary>
Public Class bsBtTbMDTB
    Inherits BtZentevel

    Public Sub New()
        Name = "BtMDToolBox"
        Width = 80
        Height = 40
        Text = "MDToolBo&x"
        ' Any exception while assigning the image is swallowed, so the button is still built, just
        ' without an icon.
        Try
            Image = Main.IC.BtMDToolBox
            ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Catch
        End Try
    End Sub
End Class
