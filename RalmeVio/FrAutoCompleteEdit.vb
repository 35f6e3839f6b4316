' Lets a user create or edit one auto-complete entry, a shortcut plus its text, passed in by the
' caller. The constructor picks new or edit mode from the entry's Id, and FormNew then sets the
' title, copies the entry into the boxes and applies the edit right. Save writes the boxes back
' into the same object, stores it through DM, asks RF to refresh auto-complete data and closes.
Imports RalmeVio.arAutoCompletes

Public Class FrAutoCompleteEdit

#Region "Declarations"
    Private AutoComplete As drAutoComplete
    Private Mode As Integer
#End Region


#Region "Constructors"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FormNew()
    End Sub

    Public Sub New(ByVal oAutoComplete As drAutoComplete)
        MyBase.New()
        AutoComplete = oAutoComplete
        ' An Id of 0 marks an entry not yet stored, so the form opens in new mode; any other Id
        ' opens it for editing.
        If AutoComplete.Id = 0 Then
            Mode = C_NEW
        Else
            Mode = C_EDIT
        End If
        InitializeComponent()
        FormNew()
    End Sub
#End Region

#Region "Form default events"


    Private Sub FormNew()
        If Mode = C_NEW Then
            Text = "Edit New Auto Complete"
        Else
            Text = "Edit Auto Complete Data"
        End If
        LoadData()
        IsLoaded = True
        SetControls()
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        If Mode = C_NEW Then
            TxShortcut.Focus()
        Else
            BtCancel.Focus()
        End If
    End Sub


#End Region

#Region "Form controls and events"
    Private Sub SetControls()
        BtSave.Enabled = SC.GetRight("ENPATIENT").CanEdit
        If Not SC.GetRight("ENPATIENT").CanEdit Then BtSave.Enabled = False
    End Sub

    Private Sub BtSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' Both boxes must hold non-blank text; a blank one gets focus and nothing is saved.
        If Trim(TxShortcut.Text) = "" Then
            TxShortcut.Focus()
            Exit Sub
        End If
        If Trim(TxPreview.Text) = "" Then
            TxPreview.Focus()
            Exit Sub
        End If
        ' The shortcut is stored trimmed and upper-cased, so " ab " is saved as "AB"; the text is
        ' only trimmed.
        AutoComplete.Shortcut = TxShortcut.Text.Trim.ToUpper
        AutoComplete.Text = TxPreview.Text.Trim
        DM.AutoCompletes.SaveAutoComplete(AutoComplete)
        RF.RefreshData(RF.C_AutoCompletes)
        Close()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Close()
    End Sub

    Private Function LoadData() As Boolean
        ' With the parameterless constructor AutoComplete is Nothing, so the boxes stay empty.
        If AutoComplete Is Nothing Then Return False
        FillTxText(TxShortcut, AutoComplete.Shortcut, 10)
        TxPreview.Text = AutoComplete.Text
        Return True
    End Function

#End Region

    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        RF.Close(Me)
    End Sub

End Class
