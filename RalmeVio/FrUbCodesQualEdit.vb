''' <summary>
''' Adds or edits one UB code qualifier record with a code and a name. The constructor's id picks
''' the mode: 0 means add, any other value means edit. FormNew sets FormMode before LoadData reads
''' it. LoadData keeps the fetched or new DataRow in rw, and SaveData later writes the trimmed text
''' boxes back into that same row. Saving is allowed only with the "ENSETUP" access right, and only
''' when CheckData finds a non-empty code.
''' </summary>
Public Class FrUbCodesQualEdit
    Inherits bsFormRf
    ''' <summary>
    ''' Stays 0 when the parameterless constructor is used, so that constructor always opens the
    ''' form in add mode.
    ''' </summary>
    Dim IdUbQual As Integer

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub
    Public Sub New(IdUbQual As Integer)

        ' Must be assigned before FormNew runs, because FormNew picks the mode and loads the row
        ' from this value.
        Me.IdUbQual = IdUbQual
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub
    Private FormMode As Integer
    Private Sub FormNew()

        Me.SuspendLayout()
        If IdUbQual = 0 Then
            Me.Text = "Add New UB Code Qualifier"
            FormMode = C_NEW
        Else
            Me.Text = "Edit UB Code Qualifier"
            FormMode = C_EDIT
        End If
        LoadData()
        SetControls()
        Me.ResumeLayout(False)
    End Sub
    Private Sub Form_Shown(sender As Object, e As System.EventArgs)
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    '---FORM CONTROLS COLORS, VISIBILITY & BEHAVIOUR------------------
    Private Sub SetControls()

        Select Case FormMode
            Case C_NEW

            Case C_EDIT


        End Select
        ' Both mode branches are empty, so the only control rule is the access right, and it
        ' applies in either mode.
        BtSave.Enabled = sc.GetRight("ENSETUP").CanAccess

    End Sub
    '---BUTTONS--------------------------------------------------
    Private Sub BtCancel_Click(sender As System.Object, e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub
    Private Sub BtSave_Click(sender As System.Object, e As System.EventArgs) Handles BtSave.Click
        If CheckData() Then
            SaveData()
            Me.Close()
        End If
    End Sub
    '---DB DATA---------------------------------------------------
    Dim rw As DataRow
    ''' <summary>
    ''' Needs FormMode to be set first. The row is kept in rw so that SaveData updates this same row
    ''' instead of fetching it again.
    ''' </summary>
    Private Function LoadData() As Boolean
        If FormMode = C_NEW Then
            rw = dm.UBCodesQualifier.GetNewRow()
        Else
            rw = dm.UBCodesQualifier.GetRowById(IdUbQual)
        End If

        FillTxText(TxCode, rw("CODE"))
        FillTxText(TxName, rw("NAME"))
        IsLoaded = True
        Return True
    End Function
    Private Function CheckData() As Boolean
        ' A code made only of spaces counts as empty. Focus returns to the box and the form stays
        ' open with no message. The name may be left blank.
        If TxCode.Text.Trim = "" Then
            TxCode.Focus()
            Return False
        End If
        CheckData = True
    End Function

    Private Sub SaveData()
        rw("CODE") = TxCode.Text.Trim
        rw("NAME") = TxName.Text.Trim

        ' IdUbQual is passed along with the row, and it is still 0 when a new record is being
        ' added.
        dm.UBCodesQualifier.SaveRowById(rw, IdUbQual)
    End Sub
    Private Sub Form_HandleDestroyed(sender As Object, e As System.EventArgs) Handles Me.HandleDestroyed
        RF.Close(Me)
    End Sub

End Class
