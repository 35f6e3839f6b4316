' Shows a read-only list of records that refer to one item, such as the patients whose claims use
' a given facility or the insurers tied to a clearinghouse. The constructor stores the kind, id
' and display name of the item. FormNew then sets the captions through Init, fills dvData through
' LoadData and, only if that worked, builds the grid columns in GridInit before sizing the form
' for that kind. Init, LoadData, GridInit and FormNew all branch on the same TypeData key, so a
' new kind needs a case in each of them. RePos lays the controls out on every resize and resizes
' grid columns only once IsGridFilled is set.
Imports System.Data
Imports System.Windows.Forms

Public Class FrShowDataInUse
    Inherits bsFormRf   '!!!! своя

    ''' <summary>
    ''' Guards RePos: Resize can fire before the grid has columns or a data source, and
    ''' Grid1.ResizeColumns is called only after GridInit has run.
    ''' </summary>
    Private IsGridFilled As Boolean

    ''' <summary>
    ''' The kind key that picks the query, columns, captions and size; an unknown or missing value
    ''' falls into each method's Case Else.
    ''' </summary>
    Private TypeData As String
    ''' <summary>
    ''' Spliced as text into every query's filter, so an id of 42 becomes "...=42" in the SQL.
    ''' </summary>
    Private IdData As Integer
    ''' <summary>
    ''' Used only for display, inside Label1's text.
    ''' </summary>
    Private NameData As String

    ''' <summary>
    ''' The view bound to Grid1; it stays Nothing when TypeData matches no case in LoadData.
    ''' </summary>
    Private dvData As DataView


    ''' <summary>
    ''' Leaves TypeData as Nothing, so every Select Case takes its Case Else branch, LoadData
    ''' returns False and the grid is never bound.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        '
        'Требуется для поддержки конструктора форм Windows Forms
        '
        _New()
    End Sub


    ''' <summary>
    ''' The fields must be set before _New, because FormNew reads them straight away to build the
    ''' query and the captions.
    ''' </summary>
    Public Sub New(ByVal sTypeData As String, ByVal nIdData As Integer, ByVal sNameData As String)
        MyBase.New()

        TypeData = sTypeData
        IdData = nIdData
        NameData = sNameData

        _New()
    End Sub


    ''' <summary>
    ''' InitializeComponent has to come first, since FormNew touches Grid1, Label1, BtClose and
    ''' PcUgol.
    ''' </summary>
    Private Sub _New()

        InitializeComponent()

        FormNew()

    End Sub

#Region "Button"


    ''' <summary>
    ''' Order matters here: the captions, then the data, then the columns (only when data exists),
    ''' then the layout. The per-type size set afterwards raises Resize, so RePos runs again with
    ''' the final size.
    ''' </summary>
    Private Sub FormNew()

        ' The cursor is put back to the default in FormShown, once the form is visible.
        Cursor = Cursors.WaitCursor

        Me.SuspendLayout()

        'не ON TOP (всегда) но видно а не на ВЕСЬ ФОРМАЦИЙ
        Left = Left + Main.GetRandPos()
        Top = Top + Main.GetRandPos()
        PcUgol.Image = Main.IC.Ugol
        'загрузка
        Init()
        ' When the load fails, GridInit is skipped, IsGridFilled stays False and RePos never
        ' resizes columns.
        If (LoadData() = True) Then
            GridInit()
            IsGridFilled = True
            RePos()
        End If


        ' The width fits the per-type columns. For COPAY the form opens at 440x389 and cannot
        ' shrink below 440x170.
        Select Case TypeData

            Case "PATGROUP", "BILLTYPES" 'типизированный по грид
                Width = 407
                Height = 389
                MinimumSize = New Size(320, 170)

            Case "PHYSREF"              'типизированный по грид
                Width = 407
                Height = 389
                MinimumSize = New Size(320, 170)

            Case "PHYSPROV"             'типизированный по грид
                Width = 407
                Height = 389
                MinimumSize = New Size(320, 170)

            Case "FACILITY"
                Width = 407
                Height = 389
                MinimumSize = New Size(370, 170)

            Case "INSUR"
                Width = 500
                Height = 389
                MinimumSize = New Size(370, 170)

            Case "DIAGNOS"
                Width = 460
                Height = 389
                MinimumSize = New Size(423, 170)

            Case "MEDICARE"
                Width = 407
                Height = 389
                MinimumSize = New Size(423, 170)

            Case "MODIFIER"
                Width = 407
                Height = 389
                MinimumSize = New Size(423, 170)

            Case "PROCCODE", "COPAY"
                Width = 440
                Height = 389
                MinimumSize = New Size(440, 170)
            Case "AMBTRANSADDR"
                Width = 490
                Height = 389
                MinimumSize = New Size(440, 170)
            Case Else
                ms("Err007") : Exit Select
        End Select

        WaitDelete()
        Me.ResumeLayout(False)

    End Sub 'FormNew


    ''' <summary>
    ''' Column 0 is the zero-width _SELECT column, so column 1 is the first visible text column
    ''' (LASTNAME for the patient lists). CurrentRowIndex is -1 when there are no rows, and then the
    ''' cell is left alone.
    ''' </summary>
    Private Sub FormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        Cursor = Cursors.Default

        If (Grid1.CurrentRowIndex >= 0) Then
            Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        End If

        Grid1.Focus()

    End Sub


    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click

        Close()

    End Sub

#End Region '--------------------------------------------------Button---------------------------------------------------


#Region "Grid"

    'загрузка данных в dvData
    Private Function LoadData() As Boolean

        ' Every case must return columns matching the ones GridInit maps for the same TypeData;
        ' the patient lists share ID, LASTNAME, FIRSTNAME and PAN.
        Select Case TypeData

            Case "BILLTYPES"
                ' The IN subquery lists a patient once, however many of their claims carry this
                ' billing type.
                dvData = Main.DM.GetData("select PATIENT1.ID,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN from PATIENT1 where ID in (select IDPATIENT from CLAIMS where IDBILLTYPE=" & IdData.ToString & ") order by LASTNAME,FIRSTNAME,PAN")

            Case "PATGROUP"
                ' The join on ID pairs the two patient tables, so PATIENT2.ID equals PATIENT1.ID
                ' in every row.
                dvData = Main.DM.GetData("select PATIENT2.ID,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN from PATIENT1,PATIENT2 where IDPATGROUP=" & IdData.ToString & " and PATIENT1.ID=PATIENT2.ID order by LASTNAME,FIRSTNAME,PAN")

            Case "PHYSREF"
                ' The left join to CLAIMS gives one row per claim, and DISTINCT folds those back
                ' to one row per patient. A patient matches through either IDPHYSREF or a claim's
                ' ordering provider.
                dvData = Main.DM.GetData("select DISTINCT PATIENT2.ID,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN from PATIENT1,PATIENT2 left join CLAIMS on PATIENT2.ID=CLAIMS.IDPATIENT where (IDPHYSREF=" & IdData.ToString & " OR CLAIMS.IDORDPROV=" & IdData.ToString & ") and PATIENT1.ID=PATIENT2.ID order by LASTNAME,FIRSTNAME,PAN")

            Case "PHYSPROV"
                dvData = Main.DM.GetData("select PATIENT2.ID,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN from PATIENT1,PATIENT2 where IDPHYSPROV=" & IdData.ToString & " and PATIENT1.ID=PATIENT2.ID order by LASTNAME,FIRSTNAME,PAN")

            Case "FACILITY"
                dvData = Main.DM.GetData("select PATIENT1.ID,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN from PATIENT1 where ID in (select IDPATIENT from CLAIMS where IDFACILITY=" & IdData.ToString & ") order by LASTNAME,FIRSTNAME,PAN")

            Case "INSUR"
                dvData = Main.DM.GetData("SELECT PATIENT1.ID,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN " &
                                         "FROM PATIENT1 " &
                                         " JOIN INSURDETAILS INSDET ON INSDET.IDPATIENT = PATIENT1.ID " &
                                         " WHERE INSDET.IDINSUR = " & IdData.ToString() & " ORDER BY PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN " &
                                         "")
                ' Fee schedules for this insurer are added as extra rows in the same table, so
                ' they appear in the same grid columns, with the name in LASTNAME and ID 0 to tell
                ' them apart from patients.
                Dim dvFee As DataView = Main.DM.GetData("select ID,NAME from FEE where IDINSUR=" & IdData.ToString & " order by NAME")
                If dvFee IsNot Nothing AndAlso dvFee.Count > 0 Then
                    For i As Integer = 0 To dvFee.Count - 1
                        Dim drv = dvFee(i)
                        Dim dr As DataRow = dvData.Table.NewRow()
                        dr("ID") = 0
                        ' With GridInit's LASTNAME sort, a row "Fee Schedules: Standard" files
                        ' among patients near the surnames starting with "Fee".
                        dr("LASTNAME") = "Fee Schedules: " & CStr(drv("NAME"))
                        dr("FIRSTNAME") = ""
                        dr("PAN") = ""
                        dvData.Table.Rows.Add(dr)
                    Next
                End If

            ' A patient matches if any of the four diagnosis slots of any transaction holds this
            ' id.
            Case "DIAGNOS"
                dvData = Main.DM.GetData("select PATIENT1.ID,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN from PATIENT1 where ID in (select IDPATIENT from TRANSACT where IDDIAGNOS=" & IdData.ToString & " or IDDIAGNOS2=" & IdData.ToString & " or IDDIAGNOS3=" & IdData.ToString & " or IDDIAGNOS4=" & IdData.ToString & ") order by LASTNAME,FIRSTNAME,PAN")

            Case "MEDICARE"
                ' Lists insurers, not patients, so only CODE and NAME come back, and GridInit
                ' shows those two columns.
                dvData = Main.DM.GetData("select INSUR.CODE,INSUR.NAME from INSUR where IDMEDICARE=" & IdData.ToString & " order by CODE,NAME")

            Case "MODIFIER"
                dvData = Main.DM.GetData("select PATIENT1.ID,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN from PATIENT1 where ID in (select IDPATIENT from TRANSACT where IDMODIF1=" & IdData.ToString & " or IDMODIF2=" & IdData.ToString & " or IDMODIF3=" & IdData.ToString & " or IDMODIF4=" & IdData.ToString & ") order by LASTNAME,FIRSTNAME,PAN")
                ' Insurers using this modifier are added like the fee rows for INSUR. The name and
                ' code are trimmed, giving for example "Insurance: Acme (AC1)".
                Dim dvInsur As DataView = Main.DM.GetData("select ID,CODE,NAME from INSUR where IDMODIF=" & IdData.ToString & " order by NAME")
                If dvInsur IsNot Nothing AndAlso dvInsur.Count > 0 Then
                    For i As Integer = 0 To dvInsur.Count - 1
                        Dim drv = dvInsur(i)
                        Dim dr As DataRow = dvData.Table.NewRow()
                        dr("ID") = 0
                        dr("LASTNAME") = "Insurance: " & CStr(drv("NAME")).Trim & " (" & CStr(drv("CODE")).Trim & ")"
                        dr("FIRSTNAME") = ""
                        dr("PAN") = ""
                        dvData.Table.Rows.Add(dr)
                    Next
                End If

            Case "PROCCODE"
                dvData = Main.DM.GetData("select PATIENT1.ID,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN from PATIENT1 where ID in (select IDPATIENT from TRANSACT where IDPROCCODE=" & IdData.ToString & ") order by LASTNAME,FIRSTNAME,PAN")

            Case "COPAY"
                ' Lists claims, not patients: the id filter sits in the inner join's ON clause, so
                ' only claims with a matching payment or adjustment row remain. The left join
                ' keeps claims that have no rendering provider.
                dvData = Main.DM.GetData("SELECT C.ID, C.DOS, CONCAT(TRIM( PHYS.LASTNAME),', ', TRIM(PHYS.FIRSTNAME)) AS PNAME, C.TOTALCHARG " &
                                             "FROM CLAIMS C " &
                                                 "INNER JOIN PAYNADJ P ON P.IDCLAIMS = C.ID AND P.IDCOPAY = " & IdData.ToString & " " &
                                                 "LEFT JOIN PHYS ON PHYS.ID = C.IDRENDPROV")

            Case "AMBTRANSADDR"
                ' Lists claims whose ambulance record uses this address as pickup or drop-off. The
                ' left joins keep a claim even with no insurer, and IFNULL then turns the insurer
                ' code into an empty string.
                dvData = Main.DM.GetData("SELECT C.ID, C.DOS, IFNULL(I.CODE,'') AS INSURCODE, P1.PAN," &
                                         "CONCAT(TRIM(P1.LASTNAME),', ',TRIM(P1.FIRSTNAME)) AS PNAME, PHYS.CODE AS PHYSCODE " &
                                         "FROM  CLAIMSAMBULANCE AMB " &
                                             "LEFT JOIN CLAIMS C ON C.ID = AMB.IDCLAIMS " &
                                             "LEFT JOIN INSUR I ON I.ID = C.IDINSUR " &
                                             "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " &
                                             "LEFT JOIN PHYS ON PHYS.ID = C.IDRENDPROV " &
                                         "WHERE AMB.IDAMBPICK = '" & IdData.ToString & "' Or AMB.IDAMBDROP = '" & IdData.ToString & "'")

            Case Else
                ms("Err005") : Exit Select

        End Select

        ' The Boolean result tells FormNew whether GridInit may run.
        If dvData Is Nothing Then
            LoadData = False

        Else

            '1 доп. колонка '_SELECT' тл Greed'овская колонка 
            dvData.Table.Columns.Add("_SELECT", GetType(Boolean))
            ' The new column is DBNull in existing rows, so every row, the appended fee and
            ' insurer rows included, is set to False for the grid's Boolean column.
            Dim dr As DataRow
            For Each dr In dvData.Table.Rows
                dr("_SELECT") = False
            Next
            dr = Nothing

            LoadData = True

        End If

    End Function


    ''' <summary>
    ''' Call only after LoadData has returned True, because dvData is used without a check. The
    ''' _SELECT column goes first and the hidden ID column last, with the per-type text columns
    ''' between them.
    ''' </summary>
    Protected Sub GridInit()

        ' The table style applies only when its MappingName equals the bound table's name.
        Grid1.TableStyles(0).MappingName = dvData.Table.TableName

        '1 доп. колонка '_SELECT' тл Greed'овская колонка 
        Grid1.AddBoolColumn("_SELECT", "", 0, False)

        Select Case TypeData

            Case "PATGROUP", "BILLTYPES"
                Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
                Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
                Grid1.AddTextColumn("PAN", "PAN", 65)
                ' The view's sort replaces the query's ORDER BY, with LASTNAME as the only key.
                dvData.Sort = "[LASTNAME]"

            Case "PHYSREF"
                Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
                Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
                Grid1.AddTextColumn("PAN", "PAN", 65)
                dvData.Sort = "[LASTNAME]"

            Case "PHYSPROV"
                Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
                Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
                Grid1.AddTextColumn("PAN", "PAN", 65)
                dvData.Sort = "[LASTNAME]"

            Case "FACILITY"
                Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
                Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
                Grid1.AddTextColumn("PAN", "PAN", 65)
                dvData.Sort = "[LASTNAME]"

            Case "INSUR"
                Grid1.AddTextColumn("LASTNAME", "Last Name/Fee Schedule", 95, 1000)
                Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
                Grid1.AddTextColumn("PAN", "PAN", 65)
                dvData.Sort = "[LASTNAME]"

            Case "DIAGNOS"
                Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
                Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
                Grid1.AddTextColumn("PAN", "PAN", 65)
                dvData.Sort = "[LASTNAME]"

            Case "MEDICARE"
                Grid1.AddTextColumn("CODE", "Code", 95, 1000)
                Grid1.AddTextColumn("NAME", "Name", 80, 1000)
                dvData.Sort = "[CODE]"

            Case "MODIFIER"
                Grid1.AddTextColumn("LASTNAME", "Last Name/Insurance", 95, 1000)
                Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
                Grid1.AddTextColumn("PAN", "PAN", 65)
                dvData.Sort = "[LASTNAME]"

            Case "PROCCODE"
                Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
                Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
                Grid1.AddTextColumn("PAN", "PAN", 65)
                dvData.Sort = "[LASTNAME]"
            Case "COPAY"
                Grid1.AddTextColumn("DOS", "DoS", 90)
                Grid1.AddTextColumn("PNAME", "Provider", 210)
                Grid1.AddTextColumn("TOTALCHARG", "Charge", 90)
                ' The COPAY query has no ORDER BY, so this sort is the only ordering of its rows.
                dvData.Sort = "[DOS]"

            Case "AMBTRANSADDR"
                Grid1.AddTextColumn("PAN", "PAN", 60)
                Grid1.AddTextColumn("PNAME", "Patient Name", 170)
                Grid1.AddTextColumn("DoS", "DoS", 60)
                Grid1.AddTextColumn("PHYSCODE", "Provider Code", 100)
                Grid1.AddTextColumn("INSURCODE", "Insurance", 60)
                dvData.Sort = "[DoS]"
            Case Else
                mse("Er006")

        End Select

        ' Width 0 keeps the id in the grid's columns without showing it.
        Grid1.AddTextColumn("ID", "Id", 0)

        ' Row selection modes are off and the grid is read-only, because the list is for viewing
        ' only.
        Grid1.IsUseShiftSelectMode = False
        Grid1.IsUseSelectMode = False

        Grid1.ReadOnly = True

        ' AllowNew False also keeps the grid from showing an empty append row at the bottom.
        dvData.AllowNew = False
        dvData.AllowDelete = False

        Grid1.DataSource = dvData
        Grid1.SelectRow(0)

        ' Set here as well, so RePos can resize columns even when GridInit is called outside
        ' FormNew.
        IsGridFilled = True

    End Sub


#End Region '--------------------------------------------------Grid-----------------------------------------------------

    ' для Label1 по 
    Private Sub Init()

        ' NameData is spliced into the label: for FACILITY with NameData "North", the label reads
        ' "Facility North data used by Patients (Claims):".
        Select Case TypeData
            Case "BILLTYPES"
                Text = "Billing Types in use"
                Label1.Text = "Billing type " & NameData & " used by Patients:"

            Case "PATGROUP"
                Text = "Patient Groups in use"
                Label1.Text = "Group " & NameData & " used by Patients:"

            Case "PHYSREF"
                Text = "Referring data in use"
                Label1.Text = "Referring " & NameData & " data used by Patients:"

            Case "PHYSPROV"
                Text = "Provider data in use"
                Label1.Text = "Provider " & NameData & " data used by Patients:"

            Case "FACILITY"
                Text = "Facility data in use"
                Label1.Text = "Facility " & NameData & " data used by Patients (Claims):"

            Case "INSUR"
                Text = "Insurance data in use"
                Label1.Text = "Insurance " & NameData & " data used by Patients and Fee Schedules:"

            Case "DIAGNOS"
                Text = "Diagnosis data in use"
                Label1.Text = "Diagnosis " & NameData & " data used by Patients (Claims):"

            Case "MEDICARE"
                Text = "Clearinghouse data in use"
                Label1.Text = "Clearinghouse " & NameData & " data used by Insurance:"

            Case "MODIFIER"
                Text = "Modifier data in use"
                Label1.Text = "Modifier " & NameData & " data used by Patients (Claims) and Insurance:"

            Case "PROCCODE"
                Text = "Procedure data in use"
                Label1.Text = "Procedure " & NameData & " data used by Patients (Claims):"

            Case "COPAY"
                Text = "Credit data in use"
                Label1.Text = "Credit " & NameData & " data used by Payments and Adjustments"

            Case "AMBTRANSADDR"
                Text = "Transportation data in use"
                Label1.Text = "Transportation " & NameData & " data used "

            Case Else
                mse("Er004")

        End Select

    End Sub

#Region "Resize"


    ''' <summary>
    ''' Every size change, including the ones FormNew makes, lays the controls out again.
    ''' </summary>
    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub


    ''' <summary>
    ''' All positions come from ClientSize. With a height of 350 and a 23-pixel button, BtClose.Top
    ''' is 324 and BxGrid1 runs from 5 to 321, leaving a 3-pixel gap above the button. PcUgol stays
    ''' pinned to the bottom-right corner.
    ''' </summary>
    Public Overrides Sub RePos()

        Me.SuspendLayout()

        Dim w As Integer = ClientSize.Height - BtClose.Height - 3

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = w

        BxGrid1.Left = 5
        BxGrid1.Top = 5
        BxGrid1.Width = ClientSize.Width - 10
        BxGrid1.Height = ClientSize.Height - BtClose.Height - 11

        Grid1.Left = 10
        Grid1.Top = 10
        Grid1.Width = BxGrid1.Width - 10
        Grid1.Height = BxGrid1.Height - 10

        ' Before GridInit has run the grid has no columns to resize.
        If (IsGridFilled = True) Then
            Grid1.ResizeColumns()
        End If

        Me.ResumeLayout(False)

    End Sub


#End Region '--------------------------------------------------Resize---------------------------------------------------------


    ''' <summary>
    ''' Clears the grid's binding to dvData when the form's window goes away.
    ''' </summary>
    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed

        Grid1.DataSource = Nothing


    End Sub


End Class
