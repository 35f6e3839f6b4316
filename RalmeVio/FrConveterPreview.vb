''' <summary>
''' Previews a DataTable in Grid1. Main.WaitDelete is called while the form is being constructed.
''' The caller then passes the table through SetParam, which binds it directly to the grid. The
''' close button only closes the form.
''' </summary>
Public Class FrConveterPreview
    Private dtTable1 As DataTable
    Private arData As ArrayList

#Region " Windows Form Designer generated code "

    Sub New()
        MyBase.New()
        InitializeComponent()
        FormNew()
    End Sub

#End Region ' Windows Form Designer generated code

#Region " Form Events "

    Private Sub FormNew()
        Main.WaitDelete()
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Shown


    End Sub

#End Region ' Form Events

    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles BtClose.Click

        Me.Close()
    End Sub

    Friend Sub SetParam(ByVal ldsTable1 As DataTable)
        dtTable1 = ldsTable1
        Grid1.DataSource = dtTable1
    End Sub

End Class
