Imports RalmeVio
Imports Xunit

''' <summary>Job D1: the patients list (FrPatient) and the patient's edit window (FrPatientEdit).</summary>
Public Class PatientTests

    ''' <summary>A provider of its own for the patient's required Provider field; its id.</summary>
    Private Shared Function AddProvider(ByVal code As String) As Integer
        Dim rw = RalmeVio.Main.DM.Phys.GetRowAddById(0)
        rw("CODE") = code : rw("LASTNAME") = "Doc" & code : rw("FIRSTNAME") = "A" : rw("PROVIDER") = True
        Return RalmeVio.Main.DM.Phys.SaveRowById(rw, 0)
    End Function

    Private Shared Sub FillRequired(ByVal ed As FrPatientEdit, ByVal pan As String, ByVal provider As Integer)
        ed.TxLastName.Text = "Last" & pan : ed.TxFirstName.Text = "First"
        ed.TxAddress1.Text = "1 Main St" : ed.TxCity.Text = "Mobile" : ed.TxZipCode.Text = "36601"
        ed.CmState.Value = CInt(App.Scalar("SELECT ID FROM STATES WHERE CODE='AL'"))
        ed.CmSex.SelectedIndex = 1
        ed.TxDOB.Value = #1/2/1980#
        ed.CmProvider.Value = provider
        ed.TxPan.Text = pan
    End Sub

    <Fact>
    Public Sub PatientAddFindEditDelete()
        App.OpenMain() : App.ClearAnswers()
        Dim pan = SetupTests.NewCode("P")
        Dim provider = AddProvider(pan)
        Dim list As FrPatient = Nothing
        Try
            App.ClickMenu(Menu.Mn_Patient_List)
            list = App.OpenForm(Of FrPatient)()
            list.BtAdd.PerformClick()
            Dim ed = App.OpenForm(Of FrPatientEdit)()
            FillRequired(ed, pan, provider)
            ed.BtSave.PerformClick()
            Application.DoEvents()
            Assert.Empty(App.Messages)
            Dim id = CInt(App.Scalar("SELECT ID FROM PATIENT1 WHERE TRIM(PAN)='" & pan & "'"))
            Assert.Equal(provider, CInt(App.Scalar("SELECT IDPHYSPROV FROM PATIENT2 WHERE ID=" & id)))

            list.TxPAN.Text = pan
            list.BtFind.PerformClick()
            Application.DoEvents()
            Assert.Equal(1, list.Grid1.RowCount)
            list.Grid1.CurrentRowIndex = 0
            list.BtEdit.PerformClick()
            ed = App.OpenForm(Of FrPatientEdit)()
            ed.TxFirstName.Text = "Renamed"
            ed.BtSave.PerformClick()
            Application.DoEvents()
            Assert.Equal("Renamed", CStr(App.Scalar("SELECT TRIM(FIRSTNAME) FROM PATIENT1 WHERE ID=" & id)))

            list.Grid1.CurrentRowIndex = 0
            SetupTests.AnsweringYes(Sub() list.BtDelete.PerformClick())
            Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM PATIENT1 WHERE ID=" & id)))
        Finally
            If list IsNot Nothing Then list.Close()
            App.Scalar("DELETE FROM PHYS WHERE ID=" & provider)
        End Try
    End Sub

    <Fact>
    Public Sub PatientEditNamesTheEmptyRequiredFieldsAndSavesNothing()
        App.OpenMain() : App.ClearAnswers()
        Dim pan = SetupTests.NewCode("P")
        App.ClickMenu(Menu.Mn_Patient_List)
        Dim list = App.OpenForm(Of FrPatient)()
        Try
            list.BtAdd.PerformClick()
            Dim ed = App.OpenForm(Of FrPatientEdit)()
            ed.TxPan.Text = pan : ed.TxLastName.Text = "Last" & pan
            ed.BtSave.PerformClick()
            Application.DoEvents()
            Assert.Contains(App.Messages, Function(m) m.Contains("You left following fields empty") AndAlso m.Contains("First Name") AndAlso m.Contains("Provider") AndAlso Not m.Contains("Last Name"))
            Assert.False(ed.IsDisposed)
            Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM PATIENT1 WHERE TRIM(PAN)='" & pan & "'")))
            ed.Close()
        Finally
            list.Close()
        End Try
    End Sub

End Class
