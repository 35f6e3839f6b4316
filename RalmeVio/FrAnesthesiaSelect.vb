''' <summary>
''' A simple confirm dialog that closes with OK or Cancel as its DialogResult. When shown, it
''' restores the default cursor and puts focus on OK.
''' </summary>
Public Class FrAnesthesiaSelect
#Region "Constructors"
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        FormNew()

    End Sub

    ''' <summary>
    ''' This is empty, so construction only builds the designer controls.
    ''' </summary>
    Private Sub FormNew()

    End Sub
#End Region


#Region "Form events"
    
    Private Sub FormShown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default
        '-------------------------------------------
        BtOk.Focus()
    End Sub

    Private Sub BtOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtOk.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


#End Region


End Class
