' Drop-down of a patient's co-pay records, one row per payment, showing its date, a balance label,
' the check number and the payment type. The patient ID comes from SetIdPatient and the mode from
' the write-only FormMode. Both must be set before LoadData runs, because it reads them to choose
' its query. With no patient nothing is loaded; in C_NEW mode only records with a nonzero balance
' are listed, and in other modes all of them are.
Imports System.ComponentModel

Public Class spCmbCoPay
    Inherits bsCombo

    Private IdPatient As Integer
    ''' <summary>
    ''' Starts in C_NEW, so without a FormMode call only co-pays with a nonzero balance are listed.
    ''' </summary>
    Private _formMode As Integer = C_NEW

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property


    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property
    Protected Overrides Sub Initialize()
        Me.Name = "CmCoPay"
        Me.Width = 80
        MyBase.DropDownWidth = 250
        MyBase.MaxLength = 2
        Me.FirstColumnWidth = 60
        ' The later assignment to True overrides this one.
        Me.AllowEmptyValue = False

        MyBase.DropDownStyle = ComboBoxStyle.DropDownList

        Me.cIdColumn = "ID"
        ' The code and name columns use the aliases from the query, not the raw DATE and BALANCE
        ' names.
        Me.cCodeColumn = "_DATE"
        Me.cNameColumn = "_BALANCE"
        Me.cDescColumn = "CHECKNO"
        Me.cColumn5 = "IDPMTYPE"

        ' Turns on the fourth and fifth columns, which are mapped to CHECKNO and IDPMTYPE.
        Me.IsColumn4 = True
        Me.IsColumn5 = True

        Me.cSort = "[_DATE]"

        Me.AllowAddItem = False
        Me.AllowAllProviders = False
        Me.AllowDefaultItem = False
        Me.AllowEmptyValue = True
    End Sub
    Protected Overrides Function LoadData() As DataView

        Dim dv As DataView
        ' Zero means no patient has been set, so the combo gets no data.
        If IdPatient = 0 Then
            dv = Nothing
        Else
            If _formMode = C_NEW Then
                ' The balance is rendered as text with two decimals after a "Balance $ " prefix,
                ' so the name column holds a label, not a number.
                dv = DM.GetData("select ID, IDPATIENT, DATE as _DATE, CONCAT('Balance $ ' , FORMAT(BALANCE,2)) as _BALANCE, IDPMTYPE, CHECKNO from COPAY where IDPATIENT=" + IdPatient.ToString + " and BALANCE<>0 order by DATE")
            Else
                dv = DM.GetData("select ID, IDPATIENT, DATE as _DATE, CONCAT('Balance $ ' , FORMAT(BALANCE,2)) as _BALANCE, IDPMTYPE, CHECKNO from COPAY where IDPATIENT=" + IdPatient.ToString + "  order by DATE")
            End If
            ' This step assumes GetData returned a view; only the zero-patient branch yields
            ' Nothing.
            dv.Table.TableName = "COPAY"
        End If
        Return dv
    End Function
    ''' <summary>
    ''' Stores the patient for the next LoadData; it does not trigger a reload itself.
    ''' </summary>
    Public Sub SetIdPatient(ByVal nIdPatient As Integer)
        IdPatient = nIdPatient
    End Sub

    ''' <summary>
    ''' Write-only: the mode can be set from outside but not read back.
    ''' </summary>
    Public WriteOnly Property FormMode As Integer
        Set(ByVal value As Integer)
            _formMode = value
        End Set
    End Property
End Class
