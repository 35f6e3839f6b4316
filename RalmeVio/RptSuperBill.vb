''' <summary>
''' Builds one printable "Super Bill" document through RepSys for every patient in Params.Patients,
''' then shows a preview. CreateReportImage fixes the column positions and creates the document. For
''' each patient it prints either a blank intake header or the patient's details, a signature and
''' appointment line, a code table, an optional visit list and a footer with comments and balances.
''' All printing methods share CurY as the vertical cursor and CurPage as the page counter.
''' Print_OnePatient and Print_OneNewPatient start each new page, and the table and claims printers
''' call them again once CurY passes the page limit. RunReport is the entry point and disposes the
''' object after the preview.
''' </summary>
Public Class RptSuperBill
    Implements IDisposable

    ''' <summary>
    ''' Options passed to the constructor. Print_TableDetails overwrites SelectedDiagCodes and
    ''' SelectedProcCodes on it when IsLastVisit is set, so the caller's selections do not survive
    ''' that mode.
    ''' </summary>
    Private Params As RptParams
    ''' <summary>
    ''' Drawing target created by Print_Init. Every Print_ method writes into it, so Print_Init must
    ''' run before any of them.
    ''' </summary>
    Public WithEvents RepSys As RepSys
    ''' <summary>
    ''' Raised by one each time a page is added and shown in the page header, so the first page
    ''' reads "Page: 1".
    ''' </summary>
    Private CurPage As Integer = 0
    ''' <summary>
    ''' Vertical cursor. Each block draws at CurY and then moves it down. Values above 950 trigger a
    ''' new page in the table, claims and footer printers.
    ''' </summary>
    Private CurY As Integer
    Private Provider As arProviders
    ''' <summary>
    ''' X positions of the three table columns and the right edge, set to 50, 300, 550 and 800 in
    ''' CreateReportImage. Print_TableDetails can move LnX2 and LnX3, and because these are fields
    ''' the new values carry over to later patients in the same run.
    ''' </summary>
    Private LnX1 As Integer
    Private LnX2 As Integer
    Private LnX3 As Integer
    Private LnX4 As Integer
    Private DnX1 As Integer
    Private DnX2 As Integer
    Private DnX3 As Integer
    ''' <summary>
    ''' Rows built by LoadData and read only by the grouped layout of Print_TableDetails.
    ''' </summary>
    Private arData As New ArrayList

    ''' <summary>
    ''' Only stores the options. Nothing is drawn until RunReport is called.
    ''' </summary>
    Sub New(ByVal oParams As RptParams)
        Params = oParams
    End Sub

    ''' <summary>
    ''' CreateReportImage returns True at its end, so the preview is shown and then Dispose runs.
    ''' The object should not be reused after this call.
    ''' </summary>
    Public Sub RunReport()

        If CreateReportImage() Then
            ShowReport()
            Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Draws the frame, page number, print date and title on the current page. It adds the date of
    ''' service when the report comes from the schedule. Company or provider details fill the block
    ''' at the top left, and provider details are skipped on new-patient forms.
    ''' </summary>
    Private Sub Print_PageHeader(Prov As arProviders.drProvider)

        RepSys.AddRectangle(50, 800, 25, 115, "1")

        RepSys.AddText(650, 790, 30, "Page: " & CurPage.ToString, "R", "2")
        RepSys.AddText(500, 790, 90, PrintDate, "R", "2")
        RepSys.AddText(200, 700, 30, "Super Bill", "C", "1")

        If Params.IsFromSchedule Then
            RepSys.AddText(350, 700, 75, "Date of Service:", "L", "2")
            RepSys.AddText(470, 900, 75, SH.AppointmentDate.ToShortDateString, "L", "3")
        End If

        If Params.IsCompanyInfo Then
            RepSys.AddText(60, 500, 30, SI.Company, "L", "3")
            RepSys.AddText(60, 500, 45, SI.Address1.Trim, "L", "3")
            RepSys.AddText(60, 500, 60, SI.Address2.Trim, "L", "3")
            RepSys.AddText(60, 500, 75, SI.City.Trim & ", " & SI.State.Trim & " " & GetZipAsString(SI.Zip, SI.ZipExt), "L", "3")
            RepSys.AddText(60, 500, 90, SI.Phone, "L", "3")
        End If

        If Params.IsProviderInfo AndAlso Not Params.IsNewPatient Then

            ' The provider record is reloaded by id, and its last item supplies the title and
            ' phone number printed below.
            Provider = DM.GetProvider(Prov.Id)

            If Prov.Address2.Trim <> "" AndAlso Prov.Address2.Substring(0, 1) <> "," Then Prov.Address2 = Prov.Address2
            If Provider.ItemLast.Phone.Trim <> "" AndAlso Provider.ItemLast.Phone.Substring(0, 1) <> "," Then Provider.ItemLast.Phone = Provider.ItemLast.Phone

            RepSys.AddText(60, 500, 30, Prov.FullName & " " & Provider.ItemLast.Title, "L", "3")
            RepSys.AddText(60, 500, 45, Prov.Address1.Trim, "L", "3")
            RepSys.AddText(60, 500, 60, Prov.Address2.Trim, "L", "3")
            RepSys.AddText(60, 500, 75, Prov.City.Trim & ", " & Prov.State.Trim & " " & GetZipAsString(Prov.Zip, Prov.ZipExt), "L", "3")
            RepSys.AddText(60, 500, 90, Provider.ItemLast.Phone, "L", "3")
        End If

        ' Puts the cursor just under the header frame. The callers then set their own starting Y.
        CurY = 125

    End Sub

    ''' <summary>
    ''' Prints the code table in one of three layouts chosen by Params. With IsLastVisit it lists
    ''' codes from the patient's latest claim. With IsSelected it lists preselected codes with
    ''' checkboxes. Otherwise it lists checkbox groups from ReportCol1 to ReportCol3.
    ''' </summary>
    Private Sub Print_TableDetails(Pat As arPatients.drPatient)

        Dim i As Integer
        Dim speechRowHeight As Integer = 25 ' Row height.
        Dim MaxHeight As Integer = 0, H1 As Integer

        ' Leaves a 10 unit gap after whatever block came before.
        CurY += 10

        If Params.IsLastVisit Then
            ' last visit diag/proc codes
            Dim dView As DataView = DM.GetData("select ID from CLAIMS " & _
                                               " where IDPATIENT=" & Pat.Id.ToString & " order by DOS DESC LIMIT 1")

            If dView IsNot Nothing AndAlso dView.Count > 0 Then
                Dim nLastClaim As Integer = dView.Item(0)("ID")
                ' All transactions of that claim, sorted by procedure code. Each row can
                ' contribute up to six diagnosis ids and one procedure id.
                Dim dViewTrans As DataView = DM.GetData("select transact.* from TRANSACT left join proccode on proccode.id = transact.idproccode" & _
                                                        " where IDCLAIMS=" & nLastClaim.ToString & " order by proccode.code")

                ' For each patient with a claim, the codes from the latest claim replace the
                ' selection held in Params. A patient with no claim gets empty lists.
                Params.SelectedDiagCodes = New arDiagCodes
                If dViewTrans.Count > 0 Then
                    For i = 0 To dViewTrans.Count - 1
                        Params.SelectedDiagCodes.CheckAddDiagnosis(dViewTrans.Item(i)("IDDIAGNOS"))
                        Params.SelectedDiagCodes.CheckAddDiagnosis(dViewTrans.Item(i)("IDDIAGNOS2"))
                        Params.SelectedDiagCodes.CheckAddDiagnosis(dViewTrans.Item(i)("IDDIAGNOS3"))
                        Params.SelectedDiagCodes.CheckAddDiagnosis(dViewTrans.Item(i)("IDDIAGNOS4"))
                        Params.SelectedDiagCodes.CheckAddDiagnosis(dViewTrans.Item(i)("IDDIAGNOS5"))
                        Params.SelectedDiagCodes.CheckAddDiagnosis(dViewTrans.Item(i)("IDDIAGNOS6"))
                    Next
                End If

                Params.SelectedProcCodes = New arProcs
                If dViewTrans.Count > 0 Then
                    For i = 0 To dViewTrans.Count - 1
                        Params.SelectedProcCodes.CheckAddProc(dViewTrans.Item(i)("IDPROCCODE"))
                    Next
                End If
            Else
                Params.SelectedDiagCodes = New arDiagCodes
                Params.SelectedProcCodes = New arProcs
            End If

            If Params.SelectedDiagCodes Is Nothing Then Params.SelectedDiagCodes = New arDiagCodes
            If Params.SelectedProcCodes Is Nothing Then Params.SelectedProcCodes = New arProcs
            ' The row count is the longer of the two lists. For example, 3 diagnoses and 5
            ' procedures give 5 rows; at 20 units each, CurY moves down by 100.
            MaxHeight = Max(Params.SelectedDiagCodes.Count, Params.SelectedProcCodes.Count)

            For i = 0 To MaxHeight - 1

                If i < Params.SelectedDiagCodes.Count Then
                    ' Diagnoses go in the left column and are clipped at x 390. Procedures start
                    ' at LnX2.
                    RepSys.AddText(LnX1, 390, CurY, Params.SelectedDiagCodes.Item(i).Code.Trim & " - " & Params.SelectedDiagCodes.Item(i).Name.Trim, "L", "5")
                End If

                If i < Params.SelectedProcCodes.Count Then
                    RepSys.AddText(LnX2, 800, CurY, Params.SelectedProcCodes.Item(i).Code.Trim & " - " & Params.SelectedProcCodes.Item(i).Name.Trim, "L", "5")
                End If

                CurY += 20
            Next

            If MaxHeight > 0 Then
                ' The closing rule is drawn only when at least one row was printed.
                RepSys.AddLine(LnX1, LnX4, CurY, CurY, "1")
            End If

        ElseIf Params.IsSelected Then

            ' This layout expects SelectedDiagCodes and SelectedProcCodes to be set on Params
            ' already, because it reads their Count without creating them.
            MaxHeight = Max(Params.SelectedDiagCodes.Count, Params.SelectedProcCodes.Count)
            ' Moves the procedure column to x 450, which is 50 plus 400. This value stays in LnX2
            ' for the patients that follow.
            LnX2 = LnX1 + 400

            For i = 0 To MaxHeight - 1

                If i < Params.SelectedDiagCodes.Count Then
                    ' A 14 by 13 checkbox is drawn beside each code, and its text starts 20 units
                    ' to the right. Rows here are 25 units apart instead of 20.
                    RepSys.AddRectangle(LnX1, LnX1 + 14, CurY + 3, CurY + 16, "1")
                    RepSys.AddText(LnX1 + 20, 399, CurY, Params.SelectedDiagCodes.Item(i).Code.Trim & " - " & Params.SelectedDiagCodes.Item(i).Name.Trim, "L", "5")
                End If

                If i < Params.SelectedProcCodes.Count Then
                    RepSys.AddRectangle(LnX2, LnX2 + 14, CurY + 3, CurY + 16, "1")
                    RepSys.AddText(LnX2 + 20, 800, CurY, Params.SelectedProcCodes.Item(i).Code.Trim & " - " & Params.SelectedProcCodes.Item(i).Name.Trim, "L", "5")
                End If

                CurY += speechRowHeight
            Next

            If MaxHeight > 0 Then
                RepSys.AddLine(LnX1, LnX4, CurY, CurY, "1")
            End If

        Else

            Dim nRowsCol1 As Integer
            Dim nRowsCol2 As Integer
            Dim nRowsCol3 As Integer
            Dim Y1 As Integer = 0, Y2 As Integer = 0, Y3 As Integer = 0
            Dim sColName1 As String
            Dim sColName2 As String
            Dim sColName3 As String

            ' Each count includes one heading row per group plus that group's items.
            nRowsCol1 = GetColumnRowCount(Params.ReportCol1)
            nRowsCol2 = GetColumnRowCount(Params.ReportCol2)
            nRowsCol3 = GetColumnRowCount(Params.ReportCol3)

            ' set col width
            If nRowsCol3 = 0 And nRowsCol1 > 0 And nRowsCol2 > 0 Then
                LnX2 = LnX1 + 375
                LnX3 = 800
            End If

            MaxHeight = Max(nRowsCol1, nRowsCol2)
            MaxHeight = Max(MaxHeight, nRowsCol3)

            ' LoadData builds as many rows as the tallest column, so shorter columns leave their
            ' later rows blank.
            LoadData(MaxHeight)

            For i = 0 To arData.Count - 1

                Dim DtRow As New RowData
                DtRow = arData(i)

                ' If the table runs past 950, the patient header is printed again on a new page.
                ' That resets CurY to 245 for an existing patient or 330 for a new-patient form.
                If CurY > 950 Then
                    If Params.IsNewPatient Then
                        Print_OneNewPatient(Pat)
                    Else
                        Print_OnePatient(Pat)
                    End If
                End If

                If i < nRowsCol1 Then

                    sColName1 = DtRow.Item1Name

                    ' Each heading row pushes the rest of its column down by 12 units in column 1
                    ' and 10 units in columns 2 and 3. Y1, Y2 and Y3 keep these extra gaps
                    ' separately for each column, so the columns can drift out of line with one
                    ' another.
                    If DtRow.IsGroup1Name Then
                        Y1 += 12
                        ' When column 1 is the only one used, its text may run to x 800.
                        If nRowsCol2 = 0 And nRowsCol3 = 0 Then
                            RepSys.AddText(LnX1 + 10, 800, CurY + Y1, sColName1, "L", "9")
                        Else
                            RepSys.AddText(LnX1 + 10, LnX2, CurY + Y1, sColName1, "L", "9")
                        End If
                    Else
                        ' Item rows get a checkbox at the column's left edge, with the text 20
                        ' units to the right, clipped 5 units before the next column.
                        RepSys.AddRectangle(LnX1, LnX1 + 14, CurY + Y1 + 3, CurY + Y1 + 16, "1")
                        If nRowsCol2 = 0 And nRowsCol3 = 0 Then
                            RepSys.AddText(LnX1 + 20, 800, CurY + Y1, sColName1, "L", "5")
                        Else
                            RepSys.AddText(LnX1 + 20, LnX2 - 5, CurY + Y1, sColName1, "L", "5")
                        End If
                    End If
                End If

                If i < nRowsCol2 Then

                    sColName2 = DtRow.Item2Name

                    If DtRow.IsGroup2Name Then
                        Y2 += 10

                        RepSys.AddText(LnX2 + 10, LnX3, CurY + Y2, sColName2, "L", "9")
                    Else
                        RepSys.AddRectangle(LnX2, LnX2 + 14, CurY + Y2 + 3, CurY + Y2 + 16, "1")
                        RepSys.AddText(LnX2 + 20, LnX3 - 5, CurY + Y2, sColName2, "L", "5")
                    End If
                End If

                If i < nRowsCol3 Then
                    sColName3 = DtRow.Item3Name
                    If DtRow.IsGroup3Name Then
                        Y3 += 10
                        RepSys.AddText(LnX3 + 10, LnX4, CurY + Y3, sColName3, "L", "9")
                    Else
                        RepSys.AddRectangle(LnX3, LnX3 + 14, CurY + Y3 + 3, CurY + Y3 + 16, "1")
                        RepSys.AddText(LnX3 + 20, LnX4, CurY + Y3, sColName3, "L", "5")
                    End If
                End If
                ' Every row moves down 20 units in all three columns, and the heading gaps come on
                ' top of that.
                CurY += 20

            Next

            ' H1 is the largest heading gap of the three columns, so the closing rule sits below
            ' the lowest column. For example, two headings in column 1 give Y1 = 24 and put the
            ' rule 34 units under the last row.
            H1 = Max(Y1, Y2)
            H1 = Max(H1, Y3)
            If MaxHeight > 0 Then
                RepSys.AddLine(LnX1, LnX4, CurY + H1 + 10, CurY + H1 + 10, "1")
            End If

        End If

        ' H1 is given a value only in the grouped layout. In the other two layouts it stays 0, and
        ' the cursor moves down by just 30.
        CurY += H1 + 30

    End Sub

    ''' <summary>
    ''' One printed table row across the three columns. Each column has its own text and a flag that
    ''' marks the text as a group heading.
    ''' </summary>
    Private Class RowData
        Public Item1Name As String = ""
        Public IsGroup1Name As Boolean = False
        Public Item2Name As String = ""
        Public IsGroup2Name As Boolean = False
        Public Item3Name As String = ""
        Public IsGroup3Name As Boolean = False
    End Class

    ''' <summary>
    ''' Fills arData with exactly nLines rows. It then writes the groups of each column from the top
    ''' down: a heading row with the group name, followed by one row per item in "code - name" form.
    ''' The item query reads the same GRPITEMS rows that GetColumnRowCount counts, so a column needs
    ''' as many rows as that count.
    ''' </summary>
    Private Sub LoadData(ByVal nLines As Integer)

        Dim i As Integer, j As Integer, k As Integer
        Dim Item As RowData

        arData.Clear()

        ' Fill array с фиксирвоанным количеством элементов

        For i = 0 To nLines - 1
            Item = New RowData
            arData.Add(Item)
        Next

        For k = 1 To 3

            Dim RowIndex As Integer = 0
            ' This local list hides the Params field, which is why the column lists are read
            ' through Me.Params.
            Dim Params As New ArrayList

            ' Загнать данные в массив
            Select Case k
                Case 1 : Params = Me.Params.ReportCol1
                Case 2 : Params = Me.Params.ReportCol2
                Case 3 : Params = Me.Params.ReportCol3
            End Select

            For i = 0 To Params.Count - 1

                Dim AllItems As DataView

                ' The table names come from the group's Type. For example, a Type of DIAG reads
                ' DIAGGRPITEMS filtered by IDDIAGGRP and joins DIAGNOS. Any other Type joins
                ' PROCCODE through IDPROCCODE.
                If DirectCast(Params(i), DiagProcCol).Type = "DIAG" Then
                    AllItems = DM.GetData("select concat(trim( d.code),' - ',trim( d.name))  as ItemName" & _
                                          " from " & DirectCast(Params(i), DiagProcCol).Type & "GRPITEMS I" & _
                                          " LEFT JOIN DIAGNOS D on D.ID = I.IDDIAGNOSE" & _
                                          " where ID" & DirectCast(Params(i), DiagProcCol).Type & "GRP=" & _
                                          DirectCast(Params(i), DiagProcCol).Id.ToString & " ORDER BY D.CODE")
                Else
                    AllItems = DM.GetData("select concat(trim( p.code),' - ',trim( p.name))  as ItemName" & _
                                           " from " & DirectCast(Params(i), DiagProcCol).Type & "GRPITEMS I" & _
                                           " LEFT JOIN PROCCODE P on P.ID = I.IDPROCCODE " & _
                                           " where ID" & DirectCast(Params(i), DiagProcCol).Type & "GRP=" & _
                                           DirectCast(Params(i), DiagProcCol).Id.ToString & " ORDER BY P.CODE")

                End If

                Select Case k
                    Case 1
                        ' The group name takes the next free row as a heading. Its items follow in
                        ' code order.
                        DirectCast(arData(RowIndex), RowData).Item1Name = DirectCast(Params(i), DiagProcCol).Name.Trim
                        DirectCast(arData(RowIndex), RowData).IsGroup1Name = True
                        RowIndex += 1
                        For j = 0 To AllItems.Count - 1
                            Dim DataItem As RowData = arData(RowIndex)
                            DataItem.Item1Name = AllItems.Item(j)("ItemName").ToString
                            arData(RowIndex) = DataItem
                            RowIndex += 1
                        Next
                    Case 2
                        DirectCast(arData(RowIndex), RowData).Item2Name = DirectCast(Params(i), DiagProcCol).Name.Trim
                        DirectCast(arData(RowIndex), RowData).IsGroup2Name = True
                        RowIndex += 1
                        For j = 0 To AllItems.Count - 1
                            Dim DataItem As RowData = arData(RowIndex)
                            DataItem.Item2Name = AllItems.Item(j)("ItemName").ToString
                            arData(RowIndex) = DataItem
                            RowIndex += 1
                        Next
                    Case 3
                        DirectCast(arData(RowIndex), RowData).Item3Name = DirectCast(Params(i), DiagProcCol).Name.Trim
                        DirectCast(arData(RowIndex), RowData).IsGroup3Name = True
                        RowIndex += 1
                        For j = 0 To AllItems.Count - 1
                            Dim DataItem As RowData = arData(RowIndex)
                            DataItem.Item3Name = AllItems.Item(j)("ItemName").ToString
                            arData(RowIndex) = DataItem
                            RowIndex += 1
                        Next
                End Select

            Next

        Next k

    End Sub


    ''' <summary>
    ''' Called once for each report, so every patient lands in the same document.
    ''' </summary>
    Private Sub Print_Init()
        RepSys = New RepSys("Super Bill")
    End Sub

    ''' <summary>
    ''' Starts a new page with its header and prints the patient's identity, contact details and the
    ''' four insurers. It leaves CurY at 245, which is 125 plus three rows of 20 plus 60. It also
    ''' serves as the continuation header when a table or visit list breaks across pages.
    ''' </summary>
    Private Sub Print_OnePatient(Pat As arPatients.drPatient)

        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(Pat.Provider)

        CurY = 125
        RepSys.AddText(50, 700, CurY, "PAN:", "L", "2")
        RepSys.AddText(110, 700, CurY, Pat.PAN, "L", "3")
        RepSys.AddText(215, 700, CurY, "Home Phone:", "L", "2")
        RepSys.AddText(315, 700, CurY, Pat.HomePhone, "L", "3")
        RepSys.AddText(445, 700, CurY, "Primary:", "L", "2")
        RepSys.AddText(530, 900, CurY, Pat.InsurPri.Code.Trim & " " & Pat.InsurPri.Name, "L", "3")

        CurY += 20
        RepSys.AddText(50, 700, CurY, Pat.FullName, "L", "3")
        RepSys.AddText(240, 700, CurY, "Birthday:", "L", "2")
        RepSys.AddText(315, 700, CurY, Pat.DOB.ToShortDateString, "L", "3")
        RepSys.AddText(445, 700, CurY, "Secondary:", "L", "2")
        RepSys.AddText(530, 900, CurY, Pat.InsurSec.Code.Trim & " " & Pat.InsurSec.Name, "L", "3")

        CurY += 20
        RepSys.AddText(50, 700, CurY, Pat.Address1.Trim & " " & Pat.Address2.Trim, "L", "3")
        RepSys.AddText(275, 700, CurY, "Sex:", "L", "2")
        RepSys.AddText(315, 700, CurY, Pat.Sex, "L", "3")
        RepSys.AddText(445, 700, CurY, "Tertiary:", "L", "2")
        RepSys.AddText(530, 900, CurY, Pat.InsurTer.Code.Trim & " " & Pat.InsurTer.Name, "L", "3")

        CurY += 20
        RepSys.AddText(50, 700, CurY, Pat.City.Trim & ", " & Pat.State.Trim & " " & GetZipAsString(Pat.Zip, Pat.ZipExt), "L", "3")
        RepSys.AddText(445, 700, CurY, "Independent:", "L", "2")
        RepSys.AddText(535, 900, CurY, Pat.InsurInd.Code.Trim & " " & Pat.InsurInd.Name, "L", "3")

        CurY += 60
    End Sub

    ''' <summary>
    ''' Starts a new page with blank lines to fill in by hand instead of patient data. It leaves
    ''' CurY at 330, which is 130 plus three steps of 40 plus 80.
    ''' </summary>
    Private Sub Print_OneNewPatient(Pat As arPatients.drPatient)

        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(Pat.Provider)

        CurY = 130
        RepSys.AddText(50, 700, CurY, "Name __________________________________", "L", "2")
        RepSys.AddText(400, 700, CurY, "Primary ______________________", "L", "2")

        CurY += 40
        RepSys.AddText(50, 700, CurY, "Address ________________________________", "L", "2")
        RepSys.AddText(400, 700, CurY, "Secondary ___________________", "L", "2")

        CurY += 40
        RepSys.AddText(50, 700, CurY, "City _______________________ State ________ Zip ___________", "L", "2")
        CurY += 40

        RepSys.AddText(50, 700, CurY, "Phone _________________________________", "L", "2")
        CurY += 60
        CurY += 20

    End Sub

    ''' <summary>
    ''' Lists claims under a column heading. It can show the latest claim, every claim, or both,
    ''' depending on Params. IsHeadingPrinted records whether the first heading fit on the current
    ''' page.
    ''' </summary>
    Private Sub Print_OnePatientClaims(Pat As arPatients.drPatient)
        Dim dView As DataView
        Dim drv As DataRowView
        Dim i As Integer
        Dim IsHeadingPrinted As Boolean = CurY <= 950

        If CurY <= 950 Then
            RepSys.AddText(50, 700, CurY, "Date of Service", "L", "2")
            RepSys.AddText(175, 700, CurY, "Units", "L", "2")
            RepSys.AddText(230, 700, CurY, "Total Charge", "L", "2")
            RepSys.AddText(330, 700, CurY, "Diagnosis", "L", "2")
            RepSys.AddText(580, 700, CurY, "Procedure", "L", "2")
            CurY += 20
        End If


        ' The latest claim is the last row of the DOS ascending list.
        If Params.IsPrintLastVisit Or Params.IsLastVisit Then
            dView = DM.GetData("select * from CLAIMS" & _
                               " where IDPATIENT=" & Pat.Id.ToString & " order by DOS")
            ' If the heading could not be printed, or the page is full, a new page with the
            ' patient header and the column heading comes before the row.
            If CurY > 1000 Or Not IsHeadingPrinted Then
                Print_OnePatient(Pat)
                RepSys.AddText(50, 700, CurY, "Date of Service", "L", "2")
                RepSys.AddText(175, 700, CurY, "Units", "L", "2")
                RepSys.AddText(230, 700, CurY, "Total Charge", "L", "2")
                RepSys.AddText(330, 700, CurY, "Diagnosis", "L", "2")
                RepSys.AddText(580, 700, CurY, "Procedure", "L", "2")
                CurY += 20
            End If

            If dView.Count > 0 Then
                drv = dView.Item(dView.Count - 1)
                RepSys.AddText(50, 700, CurY, GetDateAsString224(CDate(drv("DOS"))), "L", "3")
                ' Units and total charge are right-aligned in narrow boxes. The diagnosis and
                ' procedure lists come from DM for each claim id.
                RepSys.AddText(130, 210, CurY, GetMoneyString(DM.GetClaimSumUnits(drv("ID"))), "R", "3")
                RepSys.AddText(200, 315, CurY, GetMoneyString(CDec(drv("TOTALCHARG"))), "R", "3")
                RepSys.AddText(330, 700, CurY, DM.GetClaimDiagCodesList(drv("ID")), "L", "5")
                RepSys.AddText(580, 850, CurY, DM.GetClaimProcsList(drv("ID")), "L", "5")
                CurY += 20
            End If
        End If


        If Params.IsPrintAllPriorVisits Then

            dView = DM.GetData("select * from CLAIMS" & _
                                " where IDPATIENT=" & Pat.Id.ToString & " order by DOS")
            If dView.Count > 0 Then
                For i = 0 To dView.Count - 1

                    ' In VB, And binds tighter than Or, so this reads as "past 1000, or the first
                    ' row past 950". For example, CurY 980 breaks the page before row 0 but not
                    ' before row 3.
                    If CurY > 1000 Or i = 0 And CurY > 950 Then
                        Print_OnePatient(Pat)
                        RepSys.AddText(50, 700, CurY, "Date of Service", "L", "2")
                        RepSys.AddText(175, 700, CurY, "Units", "L", "2")
                        RepSys.AddText(230, 700, CurY, "Total Charge", "L", "2")
                        RepSys.AddText(330, 700, CurY, "Diagnosis", "L", "2")
                        RepSys.AddText(580, 700, CurY, "Procedure", "L", "2")
                        CurY += 20
                    End If

                    drv = dView.Item(i)
                    RepSys.AddText(50, 700, CurY, GetDateAsString224(CDate(drv("DOS"))), "L", "3")
                    RepSys.AddText(130, 210, CurY, GetMoneyString(DM.GetClaimSumUnits(drv("ID"))), "R", "3")
                    RepSys.AddText(200, 315, CurY, GetMoneyString(CDec(drv("TOTALCHARG"))), "R", "3")
                    RepSys.AddText(330, 700, CurY, DM.GetClaimDiagCodesList(drv("ID")), "L", "5")
                    RepSys.AddText(580, 850, CurY, DM.GetClaimProcsList(drv("ID")), "L", "5")
                    CurY += 20

                Next
            End If

        End If
        ' Leaves a gap before the footer.
        CurY += 20

    End Sub

    ''' <summary>
    ''' Draws a comments box 500 wide and 100 tall, the optional balances and two rules. It does not
    ''' move CurY, because the next patient starts a new page anyway.
    ''' </summary>
    Private Sub Print_PageFooter(Pat As arPatients.drPatient)

        If CurY > 950 Then Print_OnePatient(Pat)

        RepSys.AddRectangle(LnX1, LnX1 + 500, CurY, CurY + 100, "1")
        RepSys.AddText(60, 200, CurY + 10, "Comments", "L", "2")

        If Params.IsPrintPatientBalanceDue Then
            RepSys.AddText(560, 720, CurY + 10, "Patient Balance   :", "L", "2")
            ' The fetched balance is also stored on the patient object before it is printed.
            Pat.Balance = DM.GetPatientPortionByPatient(Pat.Id)
            RepSys.AddText(700, 800, CurY + 10, GetMoneyString(Pat.Balance), "L", "2")
        End If

        If Params.IsPrintInsuranceBalanceDue Then
            RepSys.AddText(560, 720, CurY + 30, "Insurance Balance :", "L", "2")
            ' The insurance balance is handled the same way, and it prints by default because the
            ' option starts as True.
            Pat.InsuranceBalance = DM.GetInsurBalanceByPatient(Pat.Id)
            RepSys.AddText(700, 800, CurY + 30, GetMoneyString(Pat.InsuranceBalance), "L", "2")
        End If

        RepSys.AddLine(560, 750, CurY + 70, CurY + 70, "1")
        RepSys.AddLine(560, 750, CurY + 100, CurY + 100, "1")
    End Sub


    ''' <summary>
    ''' Prints the signature line with the next appointment on the same row. When the report comes
    ''' from the schedule, the earliest appointment after SH.AppointmentDate is shown. Otherwise a
    ''' blank line is left for it.
    ''' </summary>
    Private Sub Print_Appointment(Pat As arPatients.drPatient)
        Dim dView As DataView
        RepSys.AddText(50, 700, CurY, "Provider's Signature _____________________________", "L", "2")

        If Params.IsFromSchedule Then
            dView = DM.GetData("SELECT DATE FROM SCHEDPAT WHERE DATE>" & DtoC(SH.AppointmentDate) & " AND IDPAT=" & Pat.Id.ToString & " ORDER BY DATE")
            If dView IsNot Nothing AndAlso dView.Count > 0 Then
                RepSys.AddText(445, 900, CurY, "Next Appointment: ", "L", "2")
                RepSys.AddText(585, 900, CurY, CDate(dView.Item(0)("DATE")).ToShortDateString, "L", "9")
            Else
                RepSys.AddText(445, 900, CurY, "Next Appointment ____________________________", "L", "2")
            End If

        Else

            RepSys.AddText(445, 900, CurY, "Next Appointment ____________________________", "L", "2")

        End If

        CurY += 30
    End Sub

    ''' <summary>
    ''' Sets the default column positions and creates the document. It then prints every patient in
    ''' order. New-patient forms get only the header and the code table. Existing patients also get
    ''' the appointment line, the optional visits and the footer.
    ''' </summary>
    Private Function CreateReportImage() As Boolean

        Dim i As Integer

        WaitShow()

        LnX1 = 50
        LnX2 = LnX1 + 250
        LnX3 = LnX2 + 250
        LnX4 = 800
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5

        Print_Init()

        ' The column fields are set once before this loop, so a width change made by one patient's
        ' table stays in effect for the patients after it.
        For i = 0 To Params.Patients.Count - 1

            If Params.IsNewPatient Then
                Print_OneNewPatient(Params.Patients(i))
                Print_TableDetails(Params.Patients(i))
            Else
                Print_OnePatient(Params.Patients(i))
                Print_Appointment(Params.Patients(i))
                Print_TableDetails(Params.Patients(i))
                If Params.IsPrintVisits Then
                    Print_OnePatientClaims(Params.Patients(i))
                End If
                Print_PageFooter(Params.Patients(i))
            End If
        Next i

        Return True

    End Function

    Private Function ShowReport() As Boolean

        ' Paired with the WaitShow call at the start of CreateReportImage.
        WaitDelete()

        RepSys.PreviewReport()

        Return True

    End Function


    ''' <summary>
    ''' Adds up the rows one column needs: one heading row per group plus the group's item count.
    ''' For example, two groups with 4 and 6 items give 12.
    ''' </summary>
    Private Function GetColumnRowCount(ColParams As ArrayList) As Integer
        Dim a As DiagProcCol
        Dim ReturnCount As Integer = 0

        For i = 0 To ColParams.Count - 1
            a = ColParams(i)
            ' +1 - это для самого названия колонки!!!
            ReturnCount += DM.GetDataFieldInt("select count(id) from " & a.Type & "GRPITEMS" & _
                                              " where ID" & a.Type & "GRP=" & a.Id.ToString) + 1
        Next

        Return ReturnCount

    End Function


    ''' <summary>
    ''' Adds a page with its header when CurY passes 950 and restarts the cursor at 130, without
    ''' printing the patient details again.
    ''' </summary>
    Private Sub CheckNewPage(Prov As arProviders.drProvider)

        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(Prov)
            CurY = 130
        End If

    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposing Then

        End If

    End Sub

    ''' <summary>
    ''' Options for one run of the report: what to show, the chosen codes and groups, the patients
    ''' and the three column group lists.
    ''' </summary>
    Public Class RptParams
        Implements IDisposable

        Public RepType As String = "SUPERBILL"
        Public IsProviderInfo As Boolean
        Public IsCompanyInfo As Boolean
        Public IsNewPatient As Boolean
        Public IsLastVisit As Boolean
        Public IsSelected As Boolean
        Public IsGroups As Boolean
        Public IsPrintLastVisit As Boolean
        Public IsPrintAllPriorVisits As Boolean
        Public IsPrintPatientBalanceDue As Boolean
        Public IsOnePatientOnly As Boolean
        Public IsPrintAppointmentDate As Boolean
        Public IsFromSchedule As Boolean
        Public IsPrintInsuranceBalanceDue As Boolean = True

        Public DiagCodes As New arDiagCodes
        Public ProcCodes As New arProcs

        Public SelectedIdsDiags As New arIds
        Public SelectedIdsProcs As New arIds

        Public SelectedIdsDiagGroups As New arIds
        Public selectedIdsProcGroups As New arIds

        Public SelectedDiagGroups As New arDiagGroups
        Public SelectedProcGroups As New arProcGroups

        Public DiagGroups As arDiagGroups
        Public ProcGroups As arProcGroups

        ''' <summary>
        ''' These two lists start out as Nothing. The IsSelected layout needs the caller to fill
        ''' them, and the IsLastVisit layout replaces them.
        ''' </summary>
        Public SelectedDiagCodes As arDiagCodes
        Public SelectedProcCodes As arProcs

        Public Patients As arPatients

        ''' <summary>
        ''' Each column list holds DiagProcCol entries whose Type, Id and Name choose and label a
        ''' group in the grouped layout.
        ''' </summary>
        Public ReportCol1 As New ArrayList
        Public ReportCol2 As New ArrayList
        Public ReportCol3 As New ArrayList

        Public IsPrintVisits As Boolean = False

        ''' <summary>
        ''' Defaults to provider details, codes from the last visit, the last visit in the visit
        ''' list and the patient balance. The paired flags are set as opposites. The visit list
        ''' stays off while IsPrintVisits is False.
        ''' </summary>
        Public Sub New()

            IsProviderInfo = True
            IsCompanyInfo = Not IsProviderInfo
            IsNewPatient = False
            IsLastVisit = True
            IsSelected = Not IsLastVisit
            IsPrintLastVisit = True
            IsPrintAllPriorVisits = Not IsPrintLastVisit
            IsPrintPatientBalanceDue = True


        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(disposing As Boolean)
            If disposing Then

            End If

        End Sub

    End Class

End Class
