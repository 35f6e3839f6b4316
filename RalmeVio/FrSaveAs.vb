''' <summary>
''' Dialog asking for a new template file name. OK is returned only when the typed name differs from
''' the given one.
''' </summary>
Public Class FrSaveAs
    Dim FileName As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        FormNew()
    End Sub

    Public Sub New(ByVal sFilePath As String, ByVal sFileName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' sFileName must not be Nothing, because Trim is called on it.
        FileName = sFileName.Trim

        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    Sub FormNew()
        TxFileName.Text = FileName
        TxFileName.MaxLength = 200
        Me.Text = "Copy template file " & TxFileName.Text
    End Sub

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' Comparison ignores case and outer spaces, so " bill.RTF " matches "Bill.rtf" and the
        ' dialog stays open.
        If TxFileName.Text.Trim.ToUpper = If(FileName, "").Trim.ToUpper Then
            TxFileName.Focus()
            Exit Sub
        End If

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
