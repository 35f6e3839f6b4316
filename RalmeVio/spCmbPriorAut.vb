' Lists one patient's enabled prior authorizations, each showing its code, a
' visits-used-of-maximum text and the maximum date, and opens the prior authorization form from
' the edit item. IdPatient must be set before LoadData runs because it filters the query.
' PatientFullName is refreshed from PATIENT1 just before the form opens. After the modal form
' closes the list is reloaded and a newly added authorization becomes the selected value.
Imports System.ComponentModel

Public Class spCmbPriorAut
    Inherits bsComboAr
    Public IdPatient As Integer
    Public PatientFullName As String = ""

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            DropDownStyle = MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property MaxLength As Int32
        Get
            MaxLength = MyBase.MaxLength
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownWidth As Int32
        Get
            DropDownWidth = MyBase.DropDownWidth
        End Get
    End Property

    Protected Overrides Sub Initialize()
        ' While Main.DM is Nothing, Initialize leaves every setting untouched.
        If Not Main.DM Is Nothing Then
            Width = 80
            MyBase.DropDownWidth = 150
            MyBase.MaxLength = 2

            MyBase.DropDownStyle = [ComboBoxStyle].DropDownList

            AllowEmptyValue = False
            AllowAddItem = False
            AllowEditItem = True
            AllowDefaultItem = False
            AllowEmptyValue = True

        End If

    End Sub

    Protected Overrides Function LoadData() As DataView
        ' NAME joins VISITED and MAXVISITS, so 3 and 10 give "3 of 10"; DESC is MAXDATE cast to a
        ' date. With IdPatient left at 0 the filter is IDPATIENT=0.
        LoadData = Main.DM.GetData("select ID, CODE, concat( convert(VISITED,CHAR(10))  , ' of ' , convert(MAXVISITS,char(10)) ) as NAME , CAST(MAXDATE AS DATE) as 'DESC' from PRIORAUT where ISDISABLED = 0 and IDPATIENT=" + IdPatient.ToString + " order by CODE")
        ' A fresh arComboRows replaces the previous one on each load.
        ComboRows = New arComboRows
        ComboRows.IsColumn1 = True
        ComboRows.IsColumn2 = True
        ComboRows.IsColumn3 = True
        ComboRows.Column1Width = 80
        ComboRows.Column2Width = 55
        ComboRows.Column3Width = 60
    End Function

    Protected Overrides Function OnEditItemSelected() As Integer

        GetPatientFullName()

        Dim frPriorAut As New FrPriorAut(IdPatient, PatientFullName)
        Main.RF.RunModal(frPriorAut)
        ReLoadData()
        ' Only a positive id from a form that reports an added authorization is selected and
        ' returned; otherwise 0 is returned. The id is copied into Id before Dispose so nothing
        ' reads the form afterwards.
        If frPriorAut.IsAddedNewPriorForPatient AndAlso frPriorAut.IdAddedNewPriorForPatient > 0 Then
            Value = frPriorAut.IdAddedNewPriorForPatient
            Dim Id As Integer = frPriorAut.IdAddedNewPriorForPatient
            frPriorAut.Dispose()
            Return Id
        Else
            frPriorAut.Dispose()
            Return 0
        End If
    End Function

    Private Sub GetPatientFullName()
        ' The name comes out as "LASTNAME, FIRSTNAME" with both parts trimmed; an IdPatient of 0
        ' or less skips the query and yields an empty string.
        If IdPatient > 0 Then
            Dim m_DvPat As DataView = Main.DM.GetData("select concat(trim(PATIENT1.LASTNAME), ', ' , trim(PATIENT1.FIRSTNAME)) as NAME from PATIENT1 where id=" + IdPatient.ToString)
            PatientFullName = CStr(m_DvPat.Table.Rows(0)("NAME"))
        Else
            PatientFullName = ""
        End If
    End Sub

End Class
