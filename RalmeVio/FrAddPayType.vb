''' <summary>
''' Finds a pay type whose name matches the typed text, or adds one, and leaves its ID in nNewID.
''' The constructor sets a wait cursor that the Shown handler clears before focusing the name box;
''' IsValid does the lookup and any insert.
''' </summary>
Public Class FrAddPayType

    Public nNewID As Integer

   
#Region "Form Constructors"
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        FormNew()
    End Sub

#Region "New"
    Private Sub FormNew()
        Cursor = Cursors.WaitCursor
        WaitDelete()
    End Sub
#End Region

#End Region


#Region "Form Events"
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default

        TxType.Focus()
    End Sub
#End Region


    Protected Overrides Function IsValid() As Boolean
        Dim i As Boolean
        Dim id As Integer
        Dim Dv As DataView
        Dim R As DataRow
        Dim s As String

        s = TxType.Text.Trim.ToUpper

        Dv = DM.PayType.GetDataView
        For Each R In Dv.Table.Rows
            ' The comparison ignores case and outer spaces, so ' cash ' reuses an existing 'CASH'
            ' row instead of adding a duplicate.
            If CType(R("NAME"), String).Trim.ToUpper = s Then
                i = True
                id = CType(R("ID"), Integer)
                Exit For
            End If
        Next
        If i = False Then
            R = DM.PayType.GetRowAddById(0)
            R("NAME") = TxType.Text.Trim
            id = DM.PayType.SaveRowById(R, 0)
            ' An ID of 0 from the save means it failed, and nNewID is left unchanged.
            If id = 0 Then
                MsgBox("New Type cannot be saved.")
                Return False
            End If
        End If
        nNewID = id
        Return True
    End Function
End Class
