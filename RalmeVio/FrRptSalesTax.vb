''' <summary>
''' Lets the user choose the sales-tax report options (a provider or all providers, filing date or
''' date of service, and a date range), then saves them and runs the report. The constructor fills
''' the provider combo and loads the saved parameters into the controls. When OK is clicked,
''' SaveData copies the controls back into Params, builds the provider list that the report loops
''' over, and stores the parameters; a new RptSalesTax is then built from Params, run and previewed.
''' IsLoaded, which Form_Load sets, gates the radio-button handlers and SetControls, so they change
''' nothing while the form is being built.
''' </summary>
Public Class FrRptSalesTax
    Inherits bsFormOkCancel

    Private Params As RptSalesTax.RptParams

#Region " Windows Form Designer generated code "
    Public Sub New()

        'Вызов конструктора формы Windows Forms
        InitializeComponent()

        'Добавьте все инициализации после вызова InitializeComponent()
        FormNew()

    End Sub
#End Region

#Region " Initialization "
    Private Sub FormNew()
        '===========================================================================================
        ''' <summary>
        ''' Инициализация формы
        ''' </summary>
        ''' <remarks></remarks>
        ''' 
        '===========================================================================================
        Cursor = Cursors.WaitCursor

        ' These options are set before ReloadData so the reload uses them. The reload must come
        ' before LoadData so the saved provider id can be selected in the list.
        CmProvider.AllowEmptyValue = False
        CmProvider.AllowAddItem = False
        CmProvider.AllowAllProviders = True
        CmProvider.ReloadData()

        LoadData()
        SetControls()

        ' The wait cursor set above stays on until Form_Shown restores the default.
        Main.WaitDelete()
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '===========================================================================================
        ''' <summary>
        ''' Загрузка формы
        ''' </summary>
        ''' <remarks></remarks>
        ''' 
        '===========================================================================================
        'We must randomize the popup location in order to expose an unerlying form
        Left = Left + Main.GetRandPos()
        Top = Top + Main.GetRandPos()

        ' Only from here on do the radio-button click handlers and SetControls act.
        IsLoaded = True
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '===========================================================================================
        Cursor = Cursors.Default
        TxFrom.Focus()
    End Sub
#End Region

#Region " Data "
    Private Sub LoadData()
        '===========================================================================================
        Params = Main.RP.LoadRptSalesTaxParams()

        ' RbDOS is set to the inverse of RbFileDate, so exactly one date basis is checked.
        CmProvider.Value = Params.IdProvider
        RbFileDate.Checked = Params.IsFileDate
        RbDOS.Checked = Not Params.IsFileDate
        TxFrom.Value = Params.ReportFrom
        TxTo.Value = Params.ReportTo

    End Sub

    Private Sub SetControls()
        '===========================================================================================
        If IsLoaded Then
            ' Only the checked radio button stays in the tab order.
            RbDOS.TabStop = Not RbFileDate.Checked
            RbFileDate.TabStop = Not RbDOS.Checked
        End If
    End Sub

    Private Function SaveData() As Boolean
        '===========================================================================================
        Params.ReportFrom = TxFrom.Value
        Params.ReportTo = TxTo.Value
        Params.IsFileDate = RbFileDate.Checked
        ' Also copied to the user setting, which RptParams reads as the default IsFileDate when a
        ' new instance is made.
        Main.US.LsIsFileDate = RbFileDate.Checked

        Params.IdProvider = CmProvider.Value
        ' For all providers, every matching PHYS row becomes an entry, and the report prints one
        ' block per entry. Otherwise Providers holds a single entry, which the report reaches
        ' through ItemLast.
        If CmProvider.Value = Main.C_ID_ALLPROVIDERS Then
            Params.IsAllProviders = True
            Params.Providers = New arProviders()
            ' The user filter fragment is joined straight after "ID" and before "order by" with no
            ' spaces added. It must therefore supply its own spacing and comparison.
            Dim dvProviders As DataView = Main.DM.GetData("select * from PHYS where PROVIDER and ID" + Main.SC.GetUserFilterIn() + "order by LASTNAME,FIRSTNAME")
            Dim drProvider As DataRowView
            ' If the query returns nothing, Providers stays empty and the report prints only its
            ' page header.
            If Not dvProviders Is Nothing AndAlso dvProviders.Count > 0 Then
                For i As Integer = 0 To dvProviders.Count - 1
                    drProvider = dvProviders(i)
                    Params.Providers.AddProvider(CInt(drProvider("ID")), CStr(drProvider("CODE")), CStr(drProvider("LASTNAME")), CStr(drProvider("FIRSTNAME")))
                    ' ItemLast is the entry just added, so the trimmed title goes to that
                    ' provider.
                    Params.Providers.ItemLast.Title = CStr(drProvider("TITLE")).Trim
                Next
            End If
            drProvider = Nothing
            If Not dvProviders Is Nothing Then dvProviders.Dispose()
            dvProviders = Nothing
        Else
            Params.IsAllProviders = False
            ' The row is used without a Nothing check, so the combo must hold an existing provider
            ' id here; the combo does not allow an empty value.
            Dim drProvider As DataRow = Main.DM.Phys.GetRowById2(CmProvider.Value)
            Params.Providers = New arProviders()
            Params.Providers.AddProvider(CInt(drProvider("ID")), CStr(drProvider("CODE")), CStr(drProvider("LASTNAME")), CStr(drProvider("FIRSTNAME")))
            Params.Providers.ItemLast.Title = CStr(drProvider("TITLE")).Trim
            drProvider = Nothing
        End If

        ' The parameters are stored before the report runs, so the next opening of the form
        ' restores these choices.
        Main.RP.SaveRptSalesTaxParams(Params)

        ' Always returns True, so BtOK_Click always goes on to run the report.
        Return True

    End Function

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Close()
    End Sub
#End Region

#Region " Events "
    Private Sub RbFileDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbFileDate.Click
        If IsLoaded Then
            ' Both buttons are set explicitly on each click, which keeps them mutually exclusive.
            RbFileDate.Checked = True
            RbDOS.Checked = False
            SetControls()
        End If
    End Sub

    Private Sub RbDOS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbDOS.Click
        If IsLoaded Then
            RbFileDate.Checked = False
            RbDOS.Checked = True
            SetControls()
        End If
    End Sub
#End Region

#Region " Report "
    ''' <summary>
    ''' The report is built and previewed before Close runs, so the form stays open until RunReport
    ''' returns.
    ''' </summary>
    Private Sub BtOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOK.Click
        Cursor = Cursors.WaitCursor
        If SaveData() Then
            Dim rpt As New RptSalesTax(Params)
            rpt.RunReport()
            Cursor = Cursors.Default
            Close()
        End If

    End Sub
#End Region

   End Class
