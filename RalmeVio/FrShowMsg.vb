' Shows a file path with a checkbox offering to go to a web location, and stores that checkbox in
' LsEBRunExplorer when the form is closed with OK. With an empty or blank URL, the checkbox is
' disabled and unchecked and the stored setting is left untouched.
#Region " Imports "

#End Region

Option Strict Off

Public Class FrShowMsg
    Private File As String
    Private WebUrl As String
    Private IsZENTEVELClearinghouse as boolean
#Region " Windows Form Designer generated code "

    Public Sub New(ByVal sFile As String, ByVal sWebUrl As String, ByVal IsZENTEVELClearinghouse as boolean)
        '
        ' Required for Windows Form Designer support
        '
        File = sFile
        WebUrl = sWebUrl
        me.IsZENTEVELClearinghouse = IsZENTEVELClearinghouse
        InitializeComponent()

        FormNew()
    End Sub

#End Region

#Region " Procedures "

    Private Sub FormNew()
        Me.Text = C_ZENTEVEL
        TxFile.Text = File
        ' WebUrl must not be Nothing, since Trim is called on it here and again on OK.
        If WebUrl.Trim <> "" Then
            ChRunExplorer.Checked = LsEBRunExplorer
            if IsZENTEVELClearinghouse
                ChRunExplorer.Text = "&Go to MELVENIA Clearinghouse."
            Else
                ChRunExplorer.Text = "&Go to " & WebUrl
            End If
            
        Else
            ChRunExplorer.Text = "empty url"
            ChRunExplorer.Checked = False
            ChRunExplorer.Enabled = False
        End If
    End Sub

#End Region

#Region " Events "

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default
        BtOK.Focus()
    End Sub

    Private Sub BtOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
        ' Saving only when a URL was given keeps the disabled, unchecked box from overwriting the
        ' stored choice.
        If WebUrl.Trim <> "" Then
            LsEBRunExplorer = ChRunExplorer.Checked
        End If
        Me.Close()
    End Sub

#End Region

End Class
