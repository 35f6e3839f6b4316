''' <summary>
''' Both dates start blank; nothing here fills or checks them.
''' </summary>
Public Class FrChecksListSelectDate

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
