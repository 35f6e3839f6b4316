''' <summary>
''' Dialog that collects a provider and a month/year range for the insurance report, then runs it.
''' The constructor loads the saved parameters into the controls. On OK, SaveData copies the control
''' values back into the shared Params, builds the provider list and persists the parameters. A
''' RptInsurance is then created from those Params and run. A wait cursor is shown from construction
''' until the form is first shown.
''' </summary>
Public Class FrInsurance
    Inherits RalmeVio.bsFormRf

    ''' <summary>
    ''' Report parameters shared by LoadData, SaveData and the report run on OK; LoadData fills it
    ''' from the saved settings.
    ''' </summary>
    Private Params As RptInsurance.RptParams

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Этот вызов является обязательным для конструктора форм Windows.
        InitializeComponent()

        'Добавьте все инициализирующие действия после вызова InitializeComponent()
        FormNew()

    End Sub

#End Region

#Region " Form standart Events & Methods "

#Region " Form Create, Load & BeforeShow "

    Private Sub FormNew()

        ' Stays a wait cursor until Form_Shown restores the default after Main.WaitDelete.
        Me.Cursor = Cursors.WaitCursor

        LoadData()

        CmMonthFrom.Focus()

    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Определение месторасположения окна
        Me.Left = Me.Left + Main.GetRandPos()
        Me.Top = Me.Top + Main.GetRandPos()

        CmMonthFrom.Focus()

    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Main.WaitDelete()

        Me.Cursor = Cursors.Default

    End Sub

#End Region

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click

        If CheckData() Then

            Me.Cursor = Cursors.WaitCursor

            If SaveData() Then

                Dim obj As New RptInsurance(Params)
                obj.RunReport()

                Me.Cursor = Cursors.Default
                Me.Close()

            Else

                Me.Cursor = Cursors.Default

            End If

        End If

    End Sub

#Region "Common form procedures"

    Private Sub LoadData()
        ' Params must be loaded before the controls below, since each control reads its initial
        ' value from it.
        Params = Main.RP.LoadRptInsuranceParams()

        CmProvider.AllowEmptyValue = False
        CmProvider.AllowAddItem = False
        ' Adds an entry standing for all providers; SaveData recognises it by
        ' Main.C_ID_ALLPROVIDERS.
        CmProvider.AllowAllProviders = True
        CmProvider.ReloadData()
        CmProvider.Value = Params.IdProvider

        CmMonthFrom.Items.Clear()
        CmMonthFrom.Items.Add("01")
        CmMonthFrom.Items.Add("02")
        CmMonthFrom.Items.Add("03")
        CmMonthFrom.Items.Add("04")
        CmMonthFrom.Items.Add("05")
        CmMonthFrom.Items.Add("06")
        CmMonthFrom.Items.Add("07")
        CmMonthFrom.Items.Add("08")
        CmMonthFrom.Items.Add("09")
        CmMonthFrom.Items.Add("10")
        CmMonthFrom.Items.Add("11")
        CmMonthFrom.Items.Add("12")
        CmMonthFrom.DropDownStyle = ComboBoxStyle.DropDownList
        CmMonthFrom.MaxDropDownItems = 12
        ' Months are stored 1-based and items are 0-based, so FromMonth 3 selects index 2, the
        ' item "03".
        CmMonthFrom.SelectedIndex = Params.FromMonth - 1

        CmMonthTo.Items.Clear()
        CmMonthTo.Items.Add("01")
        CmMonthTo.Items.Add("02")
        CmMonthTo.Items.Add("03")
        CmMonthTo.Items.Add("04")
        CmMonthTo.Items.Add("05")
        CmMonthTo.Items.Add("06")
        CmMonthTo.Items.Add("07")
        CmMonthTo.Items.Add("08")
        CmMonthTo.Items.Add("09")
        CmMonthTo.Items.Add("10")
        CmMonthTo.Items.Add("11")
        CmMonthTo.Items.Add("12")
        CmMonthTo.DropDownStyle = ComboBoxStyle.DropDownList
        CmMonthTo.MaxDropDownItems = 12
        CmMonthTo.SelectedIndex = Params.ToMonth - 1

        TxYearFrom.Value = Params.FromYear
        TxYearTo.Value = Params.ToYear

    End Sub

    Public Overrides Sub RePos()

    End Sub

    ''' <summary>
    ''' Accepts any input; SaveData's provider check is the only case that keeps the dialog open.
    ''' </summary>
    Private Function CheckData() As Boolean

        Return True

    End Function

    Private Function SaveData() As Boolean

        ' Index -1 means no provider is selected; returning False leaves the form open and
        ' BtOk_Click restores the cursor.
        If CmProvider.SelectedIndex > -1 Then
            If CmProvider.Value = Main.C_ID_ALLPROVIDERS Then
                ' For all providers, the full list sorted by code is passed to the report and the
                ' flag is set.
                Params.Providers = Main.DM.GetProviders(arProviders.SortFields.CODE)
                Params.IsAllProviders = True
            Else
                Params.Providers = Main.DM.GetProvider(CmProvider.Value)
                Params.IsAllProviders = False
            End If
        Else
            Return False
        End If

        Params.IdProvider = CmProvider.Value

        ' Converts back to 1-based months, so index 2 stores month 3.
        Params.FromMonth = CmMonthFrom.SelectedIndex + 1
        Params.FromYear = Convert.ToInt32(TxYearFrom.Value)
        Params.ToMonth = CmMonthTo.SelectedIndex + 1
        Params.ToYear = Convert.ToInt32(TxYearTo.Value)

        ' Saved before returning so the next opening of the form restores these choices.
        Main.RP.SaveRptInsuranceParams(Params)
        Return True

    End Function

#End Region

#End Region

End Class
