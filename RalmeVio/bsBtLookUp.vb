' Defines a square 25x25 button with no text and the Main.IC.BtPick_A image centred; if assigning
' the image throws, the centring step is skipped as well.
Imports System.Drawing.Design
Imports System.Drawing

Public Class bsBtLookUp
    Inherits BtZentevel

    Sub New()
        Name = "BtLookUp"
        Width = 25
        Height = 25
        Text = ""
        Try
            Image = Main.IC.BtPick_A
            ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Catch ex As Exception

        End Try
    End Sub
End Class
