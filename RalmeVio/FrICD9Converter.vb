''' <summary>
''' Looks up the ICD-9 code picked in CmICD9 in the ICD10GEM table and shows its ICD-10 candidates
''' as selectable lines in Panel1. BtFind runs LoadCodes2, which reads single characters of each
''' row's FLAGS string to choose a layout: a message, one preselected code, a flat "or" list, or one
''' UcICD10Block per scenario. Clicking a radio button in a scenario block resets the other blocks.
''' BtOK then copies the chosen codes into the public SelectedICD10Codes for the caller. Panel1's
''' contents are the only state shared between loading and OK, so OK reads whatever the last search
''' built. LoadCodes and AddHeader draw the same rows another way, with UcICD10Code controls, header
''' labels and absolute positions.
''' </summary>
Public Class FrICD9Converter
    Dim sFileName As String = ""
    ''' <summary>
    ''' Holds the block built in the single-row and flat-list cases; scenario blocks are kept in a
    ''' local variable instead.
    ''' </summary>
    Dim oICD10Block As UcICD10Block
    Dim SelectedScenarioId As Integer = 0
    ''' <summary>
    ''' Replaced by GetSelectedCodes only when a block returns a non-empty list, so it otherwise
    ''' keeps its earlier contents.
    ''' </summary>
    Public SelectedICD10Codes As New ArrayList

    Private Sub BtFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFind.Click
        LoadCodes2()
    End Sub

    ''' <summary>
    ''' Strips every dot and trims, so "250.00" becomes "25000". This matches the SQL side, which
    ''' applies REPLACE(ICD9,'.','') to the stored codes.
    ''' </summary>
    Private Function FixICD9Dot(ByVal sCode As String) As String
        Return sCode.Replace(".", "").Trim()
    End Function

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value can sit inside a quoted SQL literal; for
    ''' example O'B becomes O''B. A Nothing input is returned unchanged.
    ''' </summary>
    Private Function EscapeSql(ByVal s As String) As String
        If s Is Nothing Then Return s
        Return s.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Every ICD10GEM query in LoadCodes2 builds its ICD-9 match value from this lookup.
    ''' </summary>
    Private Function GetICD9Code(ByVal id As Integer) As String
        Return DM.Diagnos.GetCodeById(id)
    End Function

    Private Sub LoadCodes2()
        ' Disposing a child also removes it from Controls, so the loop walks backward to keep the
        ' remaining indices valid.
        For iCtl As Integer = Panel1.Controls.Count - 1 To 0 Step -1
            Panel1.Controls(iCtl).Dispose()
        Next
        Panel1.Controls.Clear()
        ' An id of 0 means nothing is selected, so the panel stays empty and focus returns to the
        ' combo.
        Dim id As Integer = CmICD9.Value
        If id = 0 Then
            CmICD9.Focus()
            Return
        End If
        TxICD9Name.Text = CmICD9.TxCode.Text
        ' The dots are removed on both sides of the comparison. The rows are sorted by the FLAGS
        ' text, and later steps rely on the first or last row of that order.
        Dim dv As DataView = DM.GetData("SELECT * FROM ICD10GEM WHERE UPPER(TRIM(REPLACE(ICD9,'.',''))) = '" & EscapeSql(FixICD9Dot(GetICD9Code(id))) & "' order by FLAGS")
        ' With no rows, the label is cleared so an old "Approximate"/"Identical" text does not
        ' remain.
        If dv Is Nothing OrElse dv.Count = 0 Then
            MsgBox("There is no acceptable translation for this code")
            LbApprox.Text = "" : Return
        End If

        If dv.Count > 0 Then
            ' A "1" in the second FLAGS character of the first row stops the method. FLAGS needs
            ' at least two characters, or Substring throws.
            If dv(0)("FLAGS").ToString.Trim.Substring(1, 1) = "1" Then
                MsgBox("There is no acceptable translation for this code")
                LbApprox.Text = "" : Return
            End If
        End If

        ' With exactly one row, a "1" in the first FLAGS character labels the result approximate.
        ' The block gets one radio line, checked in advance.
        If dv.Count = 1 Then
            Dim sICD10Code As String = ""
            Dim iIcd10id As Integer = 0
            sICD10Code = dv(0)("ICD10").ToString.Trim
            iIcd10id = DM.Diagnos.GetIdByCode(sICD10Code)
            If dv(0)("FLAGS").ToString.Trim.Substring(0, 1).ToUpper.Trim = "1" Then
                LbApprox.Text = "Approximate Translation"
            Else
                LbApprox.Text = "Identical Translation"
            End If
            oICD10Block = New UcICD10Block
            oICD10Block.AddLabel1("ICD-10 Code", False)
            ' The code is looked up again by id, so the line shows the catalog's form of the code
            ' rather than the raw ICD10 column.
            oICD10Block.AddRadioButtonLine(DM.Diagnos.GetCodeById(iIcd10id), DM.Diagnos.GetNameById(iIcd10id), True)
            Panel1.Controls.Add(oICD10Block)
            Return
        Else
            If dv.Count > 0 Then
                ' This branch is reached only with several rows. If the first row has scenario "0"
                ' (character 3), it is shown as a flat list of
                ' alternatives joined by "or". FLAGS needs at least 4 characters.
                If dv(0)("FLAGS").ToString.Trim.Substring(3, 1) = "0" Then
                    'Codes with NO SCENARIOS 
                    Dim ICD10Id As Integer = 0
                    ' Approximation is judged from the first row only.
                    If dv(0)("FLAGS").ToString.Trim.Substring(0, 1).ToUpper.Trim = "1" Then
                        LbApprox.Text = "Approximate Translation"
                    Else
                        LbApprox.Text = "Identical Translation"
                    End If
                    oICD10Block = New UcICD10Block
                    oICD10Block.AddLabel1("ICD-10 Code", True)
                    Panel1.Controls.Add(oICD10Block)
                    ' Only the first line is checked, and "or : " goes between neighbours but not
                    ' after the last. Three rows A, B, C give A (checked), or, B, or, C.
                    For i As Integer = 0 To dv.Count - 1
                        ICD10Id = DM.Diagnos.GetIdByCode(dv(i)("ICD10").ToString.Trim)
                        If i = 0 Then
                            oICD10Block.AddRadioButtonLine(DM.Diagnos.GetCodeById(ICD10Id), DM.Diagnos.GetNameById(ICD10Id), True)
                        Else
                            oICD10Block.AddRadioButtonLine(DM.Diagnos.GetCodeById(ICD10Id), DM.Diagnos.GetNameById(ICD10Id), False)
                        End If
                        If i <> dv.Count - 1 Then
                            oICD10Block.AddLabel1("or : ", False)
                        End If
                    Next
                    Return
                End If
            End If
        End If

        ' Reached only with several rows whose first row's scenario character is not "0". Here the
        ' label follows the last row in FLAGS order.
        If dv.Count > 0 Then
            Dim iICD10Id As Integer = 0
            ' Vertical position for the next block. It starts at 10 and grows by each block's
            ' height plus a 5-pixel gap.
            Dim iTop As Integer = 10
            If dv(dv.Count - 1)("FLAGS").ToString.Trim.Substring(0, 1).ToUpper.Trim = "1" Then
                LbApprox.Text = "Approximate Translation"
            Else
                LbApprox.Text = "Identical Translation"
            End If
            ' The query groups rows by scenario digit, keeps those above 0 and sorts descending,
            ' so the first value is the highest scenario. Digits 1 and 2 run s = 1, 2. If the
            ' result is 0, no blocks are made.
            For s As Integer = 1 To DM.GetDataFieldInt("SELECT SUBSTR(FLAGS FROM 4 FOR 1) as SCENARIOS FROM ICD10GEM WHERE SUBSTR(FLAGS FROM 4 FOR 1) > 0 and trim(upper(REPLACE(ICD9,'.',''))) = '" & EscapeSql(FixICD9Dot(GetICD9Code(id))) & "' GROUP BY ICD9, SUBSTR(FLAGS FROM 4 FOR 1) order by 1 desc")
                Dim oBlock As UcICD10Block = New UcICD10Block
                oBlock.AddLabel1("Scenario #" & s.ToString() & " :", True)
                ' FLAG5 exposes the fifth FLAGS character, which sends each row to the first or
                ' second panel of the block.
                Dim dv2 As DataView = DM.GetData("SELECT *, SUBSTR(FLAGS FROM 5 FOR 1) as FLAG5 FROM ICD10GEM WHERE SUBSTR(FLAGS FROM 4 FOR 1) = " & s.ToString & " AND UPPER(TRIM(REPLACE(ICD9,'.',''))) = '" & EscapeSql(FixICD9Dot(GetICD9Code(id))) & "' ORDER BY FLAGS")
                Dim iFLAG5_1 As Integer = 0
                Dim iFLAG5_2 As Integer = 0
                Dim iFLAG5_3 As Integer = 0
                ' Counts the rows of each FLAG5 value. A group with exactly one row gets the
                ' separator "With : ", a larger group gets "Or : ". CInt throws if FLAG5 is not
                ' numeric.
                For x As Integer = 0 To dv2.Count - 1
                    Select Case CInt(dv2(x)("FLAG5"))
                        Case 1
                            iFLAG5_1 += 1
                        Case 2
                            iFLAG5_2 += 1
                        Case 3
                            iFLAG5_3 += 1
                    End Select
                Next
                For i As Integer = 0 To dv2.Count - 1
                    iICD10Id = DM.Diagnos.GetIdByCode(dv2(i)("ICD10").ToString.Trim)
                    Select Case dv2(i)("FLAG5").ToString.Trim
                        Case "1"
                            ' Only scenario 1 passes True, so every "1" row of the first block is
                            ' offered as checked and later blocks start unchecked.
                            If s = 1 Then
                                oBlock.AddRadioButtonLine(DM.Diagnos.GetCodeById(iICD10Id).ToString, DM.Diagnos.GetNameById(iICD10Id).ToString, True)
                            Else
                                oBlock.AddRadioButtonLine(DM.Diagnos.GetCodeById(iICD10Id).ToString, DM.Diagnos.GetNameById(iICD10Id).ToString, False)
                            End If
                            ' The test uses the row's position in dv2, not within its group. For
                            ' FLAG5 rows 1, 1, 2, both "1" rows are followed by "Or : " and the
                            ' "2" row by nothing.
                            If i <> dv2.Count - 1 Then
                                If iFLAG5_1 = 1 Then
                                    oBlock.AddLabel1("With : ", False)
                                Else
                                    oBlock.AddLabel1("Or : ", False)
                                End If
                            End If
                        Case "2"
                            ' In the second panel, only the first "2" row of scenario 1 is
                            ' checked, because the panel is empty only before that first line is
                            ' added.
                            If oBlock.Panel2.Controls.Count = 0 AndAlso s = 1 Then
                                oBlock.AddRadioButtonLine2(DM.Diagnos.GetCodeById(iICD10Id).ToString, DM.Diagnos.GetNameById(iICD10Id).ToString, True)
                            Else
                                oBlock.AddRadioButtonLine2(DM.Diagnos.GetCodeById(iICD10Id).ToString, DM.Diagnos.GetNameById(iICD10Id).ToString, False)
                            End If
                            If i <> dv2.Count - 1 Then
                                If iFLAG5_2 = 1 Then
                                    oBlock.AddLabel2("With : ", False)
                                Else
                                    oBlock.AddLabel2("Or : ", False)
                                End If
                            End If
                        Case "3"
                    End Select
                Next
                ' ScenarioId tags the block, and the handler makes any radio click in one block
                ' reset the others.
                oBlock.Top = iTop
                oBlock.ScenarioId = s
                AddHandler oBlock.RadioButtonClickedEvent, AddressOf ClearOtherICD10Blocks
                Panel1.Controls.Add(oBlock)
                iTop += oBlock.Height + 5
            Next

        End If
    End Sub

    ''' <summary>
    ''' Resets each block whose IsSelectedBlock is False, so the clicked block keeps its choice only
    ''' if it reports True. Non-block controls are skipped.
    ''' </summary>
    Private Sub ClearOtherICD10Blocks()
        For Each oc As Control In Panel1.Controls
            If TypeOf oc Is UcICD10Block Then
                If CType(oc, UcICD10Block).IsSelectedBlock = False Then
                    CType(oc, UcICD10Block).Reset()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws the same lookup with one UcICD10Code per row, placed at absolute positions. It clears
    ''' Panel1 without disposing, and its ICD-9 match keeps the dots.
    ''' </summary>
    Private Sub LoadCodes()
        Panel1.Controls.Clear()
        Dim id As Integer = CmICD9.Value
        If id = 0 Then
            CmICD9.Focus()
            Return
        End If
        TxICD9Name.Text = CmICD9.TxCode.Text
        Dim dv As DataView = DM.GetData("SELECT * FROM ICD10GEM WHERE UPPER(TRIM(ICD9)) = '" & EscapeSql(DM.Diagnos.GetCodeById(id).Trim.ToUpper) & "' order by FLAGS")
        If dv Is Nothing OrElse dv.Count = 0 Then
            MsgBox("There is no acceptable translation for this code")
            Return
        End If

        If dv.Count > 0 Then
            If dv(0)("FLAGS").ToString.Trim.Substring(1, 1) = "1" Then
                ' Here the message does not end the method, and the rows are still drawn after it.
                MsgBox("There is no acceptable translation for this code")
            End If
        End If

        If dv.Count = 1 Then
            Dim bApproximate As Boolean = False
            Dim sICD10Code As String = ""
            Dim iIcd10id As Integer = 0
            sICD10Code = dv(0)("ICD10").ToString.Trim
            iIcd10id = DM.Diagnos.GetIdByCode(sICD10Code)
            ' bApproximate is True only for a "0" first character, and SetApproximate receives its
            ' negation. A "1" row therefore gives SetApproximate(True).
            If dv(0)("FLAGS").ToString.Trim.Substring(0, 1).ToUpper.Trim = "0" Then
                bApproximate = True
            End If
            AddHeader("ICD-10 Code", New Point(10, 10))
            Dim uc As New UcICD10Code
            uc = New UcICD10Code
            uc.ChCode.Text = DM.Diagnos.GetCodeById(iIcd10id)
            uc.TxName.Text = DM.Diagnos.GetNameById(iIcd10id)
            uc.LbText1.Text = ""
            uc.Location = New Point(20, 35)
            uc.SetApproximate(Not bApproximate)
            Panel1.Controls.Add(uc)
            Return
        Else
            If dv.Count > 0 Then
                ' The flat list is used only when the first row has both approximate "1" and
                ' scenario "0".
                If dv(0)("FLAGS").ToString.Trim.Substring(0, 1) = "1" AndAlso dv(0)("FLAGS").ToString.Trim.Substring(3, 1) = "0" Then
                    'Only approximate codes
                    Dim bApproximate As Boolean = False
                    Dim ICD10Id As Integer = 0
                    Dim c As Integer = 35
                    ' bApproximate stays False, so the first row always gets SetApproximate(True)
                    ' and the later rows get ClearApproximate.
                    If dv(0)("FLAGS").ToString.Trim.Substring(0, 1).ToUpper.Trim = "1" Then
                        bApproximate = False
                    End If
                    AddHeader("ICD-10 Code", New Point(10, 10))
                    Dim uc As New UcICD10Code
                    For i As Integer = 0 To dv.Count - 1
                        ICD10Id = DM.Diagnos.GetIdByCode(dv(i)("ICD10").ToString.Trim)
                        uc = New UcICD10Code
                        uc.ChCode.Text = DM.Diagnos.GetCodeById(ICD10Id)
                        uc.TxName.Text = DM.Diagnos.GetNameById(ICD10Id)
                        uc.LbText1.Text = ""
                        uc.Location = New Point(20, c)
                        If i = 0 Then
                            uc.SetApproximate(Not bApproximate)
                        Else
                            uc.ClearApproximate()
                        End If
                        c += uc.Height
                        If i <> dv.Count - 1 Then
                            ' Compares the fifth FLAGS character of neighbouring rows: the same
                            ' value gives "or : ", a different value gives "with : ". The last row
                            ' gets no separator.
                            If dv(i)("FLAGS").ToString.Substring(4, 1).ToUpper.Trim = dv(i + 1)("FLAGS").ToString.Substring(4, 1).ToUpper.Trim Then
                                uc.LbText1.Text = "or : "
                            Else
                                uc.LbText1.Text = "with : "
                            End If
                        End If
                        Panel1.Controls.Add(uc)
                    Next
                    Return
                End If
            End If
        End If

        If dv.Count > 0 Then
            Dim bApproximate As Boolean = False
            Dim iICD10Id As Integer = 0
            Dim iTop As Integer = 10
            ' The number of scenarios comes from the fourth character of the last row in FLAGS
            ' order.
            Dim sFlags As String = dv(dv.Count - 1)("FLAGS").ToString.Trim
            If sFlags.Substring(0, 1).ToUpper.Trim = "1" Then
                bApproximate = False
            End If
            For scenario As Integer = 1 To CInt(sFlags.Trim.Substring(3, 1))
                AddHeader("Scenario #" & scenario.ToString() & " :", New Point(10, iTop))
                iTop += 35
                Dim uc As New UcICD10Code
                For i As Integer = 0 To dv.Count - 1
                    ' All rows are scanned once per scenario, and only those whose scenario digit
                    ' matches are drawn.
                    If CType(dv(i)("FLAGS").ToString.Trim.Substring(3, 1), Integer) = scenario Then
                        iICD10Id = DM.Diagnos.GetIdByCode(dv(i)("ICD10").ToString.Trim)
                        uc = New UcICD10Code
                        uc.ChCode.Text = DM.Diagnos.GetCodeById(iICD10Id)
                        ' When IsDev is true, the name box shows the raw FLAGS string instead of
                        ' the ICD-10 name.
                        uc.TxName.Text = IIf(IsDev, dv(i)("FLAGS").ToString.Trim, DM.Diagnos.GetNameById(iICD10Id)).ToString
                        uc.LbText1.Text = ""
                        uc.Location = New Point(20, iTop)
                        ' i is the index in the whole view, so only row 0 overall gets
                        ' SetApproximate, even in later scenarios.
                        If i = 0 Then
                            uc.SetApproximate(Not bApproximate)
                        Else
                            uc.ClearApproximate()
                        End If
                        If i <> dv.Count - 1 Then
                            If dv(i)("FLAGS").ToString.Substring(4, 1).ToUpper.Trim = dv(i + 1)("FLAGS").ToString.Substring(4, 1).ToUpper.Trim Then
                                uc.LbText1.Text = "or : "
                            Else
                                uc.LbText1.Text = "with : "
                            End If
                        End If
                        ' When the next row starts another scenario, the separator is removed and
                        ' the height halved. CInt rounds half to even, so 25 becomes 12.
                        If i <> dv.Count - 1 AndAlso dv(i)("FLAGS").ToString.Substring(3, 1).ToUpper.Trim <> dv(i + 1)("FLAGS").ToString.Substring(3, 1).ToUpper.Trim Then
                            uc.LbText1.Text = ""
                            uc.Height = CInt(uc.Height / 2)
                        End If
                        Panel1.Controls.Add(uc)
                        iTop += uc.Height
                    End If
                Next
                ' A 5-pixel green bar closes each scenario, and iTop moves 10 pixels past it for
                ' the next header.
                Dim lb As New Label
                lb.Height = 5
                lb.Width = Panel1.Width - 20
                lb.Location = New Point(0, iTop)
                lb.BackColor = Color.Green
                lb.BringToFront()
                iTop += 10
                Panel1.Controls.Add(lb)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Puts a 16-point bold, underlined header 250 pixels wide at the given point in Panel1.
    ''' </summary>
    Private Sub AddHeader(ByVal s As String, ByVal p As System.Drawing.Point)
        Dim lb As New Label
        lb.Text = s
        lb.Location = p
        lb.Width = 250
        lb.Font = New Font("Ariel", 16, FontStyle.Bold Or FontStyle.Underline)
        Panel1.Controls.Add(lb)
    End Sub

    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        GetSelectedCodes()
    End Sub

    ''' <summary>
    ''' Each block with a non-empty selection overwrites the previous result, so the last such block
    ''' in Controls order wins.
    ''' </summary>
    Private Sub GetSelectedCodes()
        For Each c As Control In Panel1.Controls
            If TypeOf c Is UcICD10Block Then
                Dim al As ArrayList = CType(c, UcICD10Block).GetPanelCodes
                If al.Count > 0 Then
                    SelectedICD10Codes = al
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts focus on the ICD-9 picker as soon as the form appears, so typing starts there.
    ''' </summary>
    Private Sub FrICD9Converter_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        CmICD9.Focus()
    End Sub
End Class
