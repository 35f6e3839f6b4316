Imports System.IO
Imports System.Text

Partial Module Main

    ''' <summary>
    ''' Gates tr, ms and the TimeSec timer; lg ignores it.
    ''' </summary>
    Friend IsDev As Boolean
    Friend FrLog As FrLog
    Friend RM As ResourceManager
    Friend oFrMain As FrMain

#Region " DEBUG: ms, tr, lg "

    ''' <summary>
    ''' Check flag IsDev and show the DataTable.
    ''' </summary>
    ''' <param name="dsTable"></param>
    ''' <param name="sTitle">Data Table Title.</param>
    ''' <remarks></remarks>
    Friend Sub ms(ByVal dsTable As DataSet, ByVal sTitle As String)
        ' Acts only when IsDev and IsDevShowMS are both set; the same holds for every ms overload.
        If IsDev And IsDevShowMS Then
            Dim oFrBrowse As New FrBrowse
            oFrBrowse.SetParam(dsTable, sTitle)
            oFrBrowse.ShowDialog()
            ' ShowDialog does not dispose the form when it closes, so each ms overload disposes it
            ' explicitly.
            oFrBrowse.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Check flag IsDev and show the DataTable.
    ''' </summary>
    ''' <param name="aArrayList"></param>
    ''' <remarks></remarks>
    Friend Sub ms(ByVal aArrayList As ArrayList)
        If IsDev And IsDevShowMS Then
            Dim oFrBrowse As New FrBrowse
            oFrBrowse.SetParam(aArrayList)
            oFrBrowse.ShowDialog()
            oFrBrowse.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Check flag IsDev and show the DataRowView.
    ''' </summary>
    ''' <param name="rw">DataRowView </param>
    ''' <remarks></remarks>
    Friend Sub ms(ByVal rw As DataRowView)
        If IsDev And IsDevShowMS Then
            Dim oFrBrowse As New FrBrowse
            ' rw is dereferenced only in dev mode, so Nothing fails only there.
            oFrBrowse.SetParam(rw.Row)
            oFrBrowse.ShowDialog()
            oFrBrowse.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Check flag IsDev and show the DataGridViewRow.
    ''' </summary>
    ''' <param name="rw">DataGridViewRow </param>
    ''' <remarks></remarks>
    Friend Sub ms(ByVal rw As System.Windows.Forms.DataGridViewRow)
        If IsDev And IsDevShowMS Then
            Dim oFrBrowse As New FrBrowse
            oFrBrowse.SetParam(rw)
            oFrBrowse.ShowDialog()
            oFrBrowse.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Check flag IsDev and show the data row.
    ''' </summary>
    ''' <param name="dr">DataRow </param>
    ''' <remarks></remarks>
    Friend Sub ms(ByVal dr As DataRow)
        If IsDev And IsDevShowMS Then
            Dim oFrBrowse As New FrBrowse
            oFrBrowse.SetParam(dr)
            oFrBrowse.ShowDialog()
            oFrBrowse.Dispose()
        End If
    End Sub
    Friend Sub ms(ByVal dr As DataRow, ByVal Text As String)
        If IsDev And IsDevShowMS Then
            Dim oFrBrowse As New FrBrowse
            oFrBrowse.SetParam(dr, Text)
            oFrBrowse.ShowDialog()
            oFrBrowse.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Check flag IsDev and show the DataSet.
    ''' </summary>
    ''' <param name="dsTable1"></param>
    ''' <param name="dsTable2"></param>
    ''' <remarks></remarks>
    Friend Sub ms(ByVal dsTable1 As DataSet, ByVal dsTable2 As DataSet)
        If IsDev And IsDevShowMS Then
            Dim oFrBrowse As New FrBrowse
            oFrBrowse.SetParam(dsTable1, dsTable2)
            oFrBrowse.ShowDialog()
            oFrBrowse.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Check flag IsDev and show the DataTable.
    ''' </summary>
    ''' <param name="dsTable"></param>
    ''' <remarks></remarks>
    Friend Sub ms(ByVal dsTable As DataTable)
        If IsDev And IsDevShowMS Then
            Dim oFrBrowse As New FrBrowse
            oFrBrowse.SetParam(dsTable)
            oFrBrowse.ShowDialog()
            oFrBrowse.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Check flag IsDev and show the DataView.
    ''' </summary>
    ''' <param name="DataView"></param>
    ''' <remarks></remarks>
    Friend Sub ms(ByVal DataView As DataView)
        If IsDev And IsDevShowMS Then
            Dim oFrBrowse As New FrBrowse
            oFrBrowse.SetParam(DataView)
            oFrBrowse.ShowDialog()
            oFrBrowse.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Check flag IsDev and show the Date Value.
    ''' </summary>
    ''' <param name="ldtValue">Date value</param>
    ''' <remarks></remarks>
    Friend Sub ms(ByVal ldtValue As Date)
        If IsDev And IsDevShowMS Then
            MsgBox(ldtValue.ToString, MsgBoxStyle.Information, "ms: DateTime")
        End If
    End Sub

    ''' <summary>
    ''' Check flag IsDev and show the Date Value.
    ''' </summary>
    ''' <param name="ldtValue">Date value</param>
    ''' <remarks></remarks>
    Friend Sub ms(ByVal ldtValue As Date, ByVal sStr1 As String)
        If IsDev And IsDevShowMS Then
            MsgBox(ldtValue.ToString, MsgBoxStyle.Information, sStr1 & " ms: DateTime")
        End If
    End Sub

    ''' <summary>
    ''' Check flag IsDev and show the Date Value.
    ''' </summary>
    ''' <param name="ldtValue">Date value</param>
    ''' <remarks></remarks>
    Friend Sub ms(ByVal ldtValue As Date, ByVal sStr1 As Integer)
        If IsDev And IsDevShowMS Then
            MsgBox(ldtValue.ToString, MsgBoxStyle.Information, sStr1.ToString & " ms: DateTime")
        End If
    End Sub

#Region " ShowError "

    ''' <summary>
    ''' Show error message
    ''' </summary>
    ''' <param name="lcString"></param>
    ''' <remarks>
    ''' Update 8-6-2024
    ''' </remarks>
    Friend Sub ShowError(ByVal lcString As String)
        ShowErrorBase(lcString, "System Error", True)
    End Sub
    ''' <summary>
    ''' Show acknowledge infomation, to finish Remote Report button
    ''' </summary>
    ''' <param name="lcString"></param>
    ''' <remarks></remarks>
    Friend Sub ShowErrorAlways(ByVal lcString As String, ByVal lcTitle As String)
        ' This turns ShowFormErrorMessages on for the rest of the session, so later ShowError
        ' calls also show their dialog. Passing False keeps this message out of the main form's
        ' error list.
        ShowFormErrorMessages = True
        ShowErrorBase(lcString, lcTitle, False)
    End Sub

    ''' <summary>
    ''' Show error message
    ''' </summary>
    ''' <remarks>
    ''' This code used in many places :(
    ''' 10-03-2010 - we used Try .. catch block for every Comand.ExecuteNonQuery to document 
    ''' </remarks>
    Friend Sub ShowError(ByVal lcString As String, ByVal lcTitle As String)
        ShowErrorBase(lcString, lcTitle, True)
    End Sub

    ''' <summary>
    ''' Show error message
    ''' </summary>
    ''' <remarks>
    ''' This code used in many places :(
    ''' 10-03-2010 - we used Try .. catch block for every Comand.ExecuteNonQuery to document 
    ''' </remarks>
    Friend Sub ShowError(ByVal lcString As String, ByVal ShowCheckBox As Boolean)
        ShowErrorBase(lcString, "System Error", ShowCheckBox)
    End Sub

    Private Sub ShowErrorBase(ByVal lcString As String, ByVal lcTitle As String, ByVal ShowCheckBox As Boolean)

        ' Messages go to the main form's error list whenever ShowCheckBox is set, even when the
        ' dialog below is not shown.
        If ShowCheckBox AndAlso oFrMain IsNot Nothing Then
            oFrMain.ShowListErrorMessages()
            oFrMain.ListAddErrorMessage(lcString, lcTitle)
        End If

        ' Log check box in the form checkBox1. Next time we will see the error's list
        If ShowFormErrorMessages Then
            ' While IsShutDownAfterReindex is set no modal dialog appears; the message reaches
            ' only the list above, if ShowCheckBox allowed it.
            If Not IsShutDownAfterReindex Then
                Dim FrShowError As New FrShowError(lcString, "", lcTitle, ShowCheckBox)
                FrShowError.ShowDialog()
                FrShowError.Dispose()
                ' After the dialog closes, the form that is active gets a wait cursor and is
                ' repainted.
                Dim frm As Form = System.Windows.Forms.Form.ActiveForm
                If frm IsNot Nothing Then
                    frm.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    frm.Refresh()
                End If

            End If
        End If

    End Sub
#End Region

#Region " tr, ListViewTraceTab "

    ''' <summary>
    ''' Add message to list view trace IsDev. Number message increase by 1 in the header of Main view.
    ''' </summary>
    ''' <param name="lValue">Condition for Debugging mode  AND Boolean Input Vaule</param>
    ''' <remarks></remarks>
    Public Sub tr(ByVal lValue As Boolean)
        ' Every tr overload does nothing outside dev mode.
        If IsDev Then
            _trAddItem(lValue.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Add message to list view trace IsDev. Number message increase by 1 in the header of Main view.
    ''' </summary>
    ''' <param name="lcString">Message</param>
    ''' <remarks></remarks>
    Public Sub tr(ByVal lcString As String)
        If IsDev Then
            _trAddItem(lcString)
        End If
    End Sub

    Public Sub tr(ByVal lnValue As Integer)
        If IsDev Then
            _trAddItem("Integer: " & lnValue.ToString())
        End If
    End Sub

    Public Sub tr(ByVal dDate As Date)
        If IsDev Then
            ' Only the date part is logged; the time of day is dropped.
            _trAddItem("Date: " & dDate.ToShortDateString())
        End If
    End Sub

    Public Sub tr(ByVal lcString As String, ByVal lbValue As Boolean)
        If IsDev Then
            If lbValue Then
                _trAddItem(lcString & ": True")
            Else
                _trAddItem(lcString & ": False")
            End If
        End If
    End Sub
    Public Sub tr(ByVal lcString As String, ByVal nValue As Integer)
        If IsDev Then
            _trAddItem(lcString & ": " & nValue.ToString())
        End If
    End Sub

    ''' <summary>
    ''' Add message with condition IsDev.
    ''' </summary>
    ''' <param name="sMessage">Message</param>
    ''' <remarks></remarks>
    Private Sub _trAddItem(ByVal sMessage As String)
        If oFrMain IsNot Nothing Then

            If IsDev Then
                oFrMain.ShowListErrorMessages()
            End If
            Dim lsIt As New ListViewItem(sMessage)

            ' The number is the item count before adding, so it equals the new item's 1-based
            ' position; the header then shows the new total.
            lsIt.SubItems.Add(trGetStack() & " #" & (oFrMain.LvTrace.Items.Count + 1).ToString)
            oFrMain.LvTrace.Items.Add(lsIt)
            oFrMain.LvTrace.Columns(0).Text = "Error Messages #" & oFrMain.LvTrace.Items.Count.ToString
        End If ' oFrMain
    End Sub

    ''' <summary>
    ''' Unlike the one-argument overload, this adds no stack text or number and leaves the column
    ''' header unchanged.
    ''' </summary>
    Private Sub _trAddItem(ByVal sMessage As String, ByVal sCol2 As String)
        If oFrMain IsNot Nothing Then
            If IsDev Then
                oFrMain.ShowListErrorMessages()
            End If

            Dim lsIt As New ListViewItem(sMessage)
            lsIt.SubItems.Add(sCol2)
            oFrMain.LvTrace.Items.Add(lsIt)
        End If ' oFrMain
    End Sub

    Friend Function trGetStack() As String
        trGetStack = ""

        Dim trace As New StackTrace(True)

        ' Frames are read from index 10 down to 0 and the text is cleared at index 5, so only
        ' frames 5 to 0 survive, outermost first, with index 0 the innermost frame. Every index up
        ' to 10 is read, so the call stack must be at least 11 frames deep.
        For I As Integer = 10 To 0 Step -1
            If I = 5 Then
                trGetStack = ""
            Else
                trGetStack &= ", "
            End If
            trGetStack &= trace.GetFrame(I).GetMethod.Name
        Next

    End Function


#End Region

#Region " lg "

    ''' <summary>
    ''' Form FrLog show always
    ''' </summary>
    ''' <seealso cref="IsDev"/>
    ''' <seealso cref="lgCheckForm"/>
    ''' <remarks></remarks>
    Friend Sub lgStart()
        ' Any existing log window is disposed and replaced, so its entries are lost. The new
        ' window is modeless, placed at position 0,0.
        If FrLog IsNot Nothing Then
            FrLog.Dispose()
        End If
        FrLog = New FrLog
        FrLog.Show()
        FrLog.Left = 0
        FrLog.Top = 0
    End Sub

    ''' <summary>
    ''' Open FrLog if it is not created yet.
    ''' </summary>
    ''' <seealso cref="lgStart"/>
    ''' <seealso cref="IsDev"/>
    ''' <remarks></remarks>
    Friend Sub lgCheckForm()
        If FrLog Is Nothing Then
            lgStart()
        End If
    End Sub

    ''' <summary>
    ''' Check form FrLog and add the message.
    ''' </summary>
    ''' <param name="Str1">String Messages</param>
    ''' <remarks></remarks>
    Friend Sub lg(ByVal Str1 As String)
        ' lg is not gated by IsDev; the first call opens the log window in any mode.
        lgCheckForm()
        If FrLog IsNot Nothing Then
            FrLog.LsLog.Items.Add(Str1)
        End If
    End Sub

    ''' <summary>
    ''' Check form FrLog and add the message.
    ''' </summary>
    ''' <param name="Str1">String one</param>
    ''' <param name="Str2">String two</param>
    ''' <remarks></remarks>
    Friend Sub lg(ByVal Str1 As String, ByVal Str2 As String)
        lgCheckForm()
        If FrLog IsNot Nothing Then
            FrLog.LsLog.Items.Add(Str1 & " , " & Str2)
        End If
    End Sub

    Friend Sub lg(ByVal n1 As Integer)
        lgCheckForm()
        If FrLog IsNot Nothing Then
            FrLog.LsLog.Items.Add(n1.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Check form FrLog and add the message.
    ''' </summary>
    ''' <param name="n1">Number 1</param>
    ''' <param name="n2">Number 2</param>
    ''' <remarks></remarks>
    Friend Sub lg(ByVal n1 As Integer, ByVal n2 As Integer)
        lgCheckForm()
        If FrLog IsNot Nothing Then
            FrLog.LsLog.Items.Add(n1.ToString & " , " & n2.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Check form FrLog and add the message.
    ''' </summary>
    ''' <param name="Str1">String</param>
    ''' <param name="n1">Number</param>
    ''' <remarks></remarks>
    Friend Sub lg(ByVal Str1 As String, ByVal n1 As Integer)
        lgCheckForm()
        If FrLog IsNot Nothing Then
            FrLog.LsLog.Items.Add(Str1 & ": " & n1.ToString)
        End If
    End Sub

    Friend Sub lg(ByVal Str1 As String, ByVal n1 As Integer, ByVal n2 As Integer)
        lgCheckForm()
        If FrLog IsNot Nothing Then
            FrLog.LsLog.Items.Add(Str1 & ": " & n1.ToString & " , " & n2.ToString)
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Used On the RemittanceHighLevel.
    ''' </summary>
    ''' <param name="fullFileName">File name.</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Friend Function ERA_LoadFileEP(ByVal fullFileName As String) As DataTable
        Dim dt As New DataTable
        Try
            Dim objReader As StreamReader = New StreamReader(fullFileName)
            If Not objReader Is Nothing Then
                dt = New DataTable
                dt.Columns.Add("COL1")
                dt.Columns.Add("COL2")
                dt.Columns.Add("COL3")
                dt.Columns.Add("COL4")
                Dim Delimiters As Integer
                Dim removestr As String
                Dim nCount As Integer = 0

                Dim sLine As String = objReader.ReadToEnd
                ' Line breaks are removed before splitting, so only "~" separates segments and a
                ' segment wrapped across lines is rejoined. For "ST*835*0001~" CRLF "BPR*I~" the
                ' rows are "ST*835*0001~" and "BPR*I~".
                sLine = sLine.Replace(vbCr, "")
                sLine = sLine.Replace(vbLf, "")
                Do While sLine.Length > 0
                    nCount += 1
                    Delimiters = sLine.IndexOf("~")
                    If Delimiters < 0 Then
                        removestr = sLine
                        sLine = ""
                    Else
                        ' Each segment keeps its trailing "~"; text after the last "~" becomes a
                        ' final row of its own.
                        removestr = sLine.Substring(0, Delimiters + 1)
                        sLine = sLine.Substring(Delimiters + 1)
                    End If

                    Dim rwNew As DataRow = dt.NewRow
                    ' Running row number padded to six digits, so 7 becomes "000007".
                    rwNew("COL1") = nCount.ToString("D6")
                    rwNew("COL2") = GetSectionName(removestr)
                    rwNew("COL3") = GetObjectName(rwNew("COL2").ToString(), rwNew("COL4").ToString())
                    rwNew("COL4") = removestr
                    dt.Rows.Add(rwNew)
                Loop
                objReader.Close()
            End If
        Catch IOEx As IOException
            MsgBox("File " & fullFileName & " is locked by another application. Please try later.", MsgBoxStyle.Exclamation, "ViewEB")
        Catch AcccessEx As UnauthorizedAccessException
            MsgBox("It is impossible to open " & fullFileName & " file due to security or I/O error.", MsgBoxStyle.Exclamation, "ViewEB")
        End Try
        Return dt
    End Function

    Private Function GetObjectName(ByVal sCol2 As String, ByVal sCol4 As String) As String
        Dim sRet As String = String.Empty
        ' The label depends only on the section name. N1, NM1, DTM and any unlisted section get an
        ' empty label.
        Select Case sCol2
            Case "ST"
                sRet = "Header"
            Case "SE"
                sRet = "Footer"
            Case "BPR"
                sRet = "Date of Payment"
            Case "TRN"
                sRet = "Check Number"
            Case "CLP"
                sRet = "Claim"
            Case "SVC"
                sRet = "Service Line"
            Case "N1", "NM1", "DTM"
                sRet = String.Empty
            Case Else
                sRet = ""
        End Select
        Return sRet
    End Function

    ''' <summary>
    ''' Skips past nCount occurrences of sChar, then returns the next nLen characters, so
    ''' GetCode("CLP*123*1*50", "*", 2, 1) returns "1". When sChar is missing the string stays
    ''' unchanged, and fewer than nLen remaining characters throws.
    ''' </summary>
    Private Function GetCode(ByVal Str1 As String, ByVal sChar As String, ByVal nCount As Integer, ByVal nLen As Integer) As String
        Dim I As Integer
        For I = 1 To nCount
            Str1 = Str1.Substring(Str1.IndexOf(sChar) + 1)
        Next
        Return Str1.Substring(0, nLen)
    End Function

    Private Function GetSectionName(ByVal sLine As String) As String
        Dim sSectionName As String
        Dim sCodeName As String

        ' Segments longer than three characters are matched first against three-letter codes, then
        ' by their first two characters, so "N1*PR*..." resolves through the two-letter list.
        ' Segments of three characters or fewer skip the three-letter list and must equal a
        ' two-letter code exactly, so "SE~" yields "?".
        If sLine.Length > 3 Then
            sSectionName = sLine.Substring(0, 3)
            sCodeName = sLine.Substring(0, 2)
        Else
            sSectionName = "???"
            sCodeName = sLine
        End If

        Select Case sSectionName
            Case "CLP", "BPR", "REF", "TRN", "DTM", "SVC", "CAS", "ISA", "AMT", "BHT", "CLM", "DMG", "DTP", "IEA", "NM1", "NM3", "NTE", "PER", "SBR", "SV1"
                Return sSectionName
        End Select

        Select Case sCodeName
            Case "N1", "GS", "GE", "HI", "HL", "LX", "MB", "N3", "N4", "SE", "ST"
                Return sCodeName
        End Select

        ' "?" marks a segment whose code is in neither list.
        Return "?"

    End Function

    Friend Function GetPMTypeName(ByVal IdPMType As Integer) As String
        GetPMTypeName = ""
        ' The CN_ values are fields, not constants. Select Case takes the first match, so if two
        ' share a value the earlier name wins. An unknown id returns "".
        Select Case IdPMType
            Case CN_CASH_1
                GetPMTypeName = "Cash"
            Case CN_CHECK_2
                GetPMTypeName = "Check"
            Case CN_CREDITCARD_3
                GetPMTypeName = "Credit Card"
            Case CN_EFT_4
                GetPMTypeName = "EFT"

        End Select
    End Function

    Friend Function GetPMTypeName(ByVal rwPaynAdj As DataRow) As String
        GetPMTypeName = ""
        Dim sStrCheckNo As String = ""
        ' A positive IDPAYTYPE prefixes the trimmed TYPE and "/", so TYPE "Ins " with IDPMTYPE
        ' equal to CN_CHECK_2 gives "Ins/Check". IDPAYTYPE, IDPMTYPE and IDCOPAY must convert to
        ' Integer, so DBNull in any of them throws.
        If CType(rwPaynAdj("IDPAYTYPE"), Integer) > 0 Then
            sStrCheckNo = rwPaynAdj("TYPE").ToString.Trim & "/"
        End If
        Dim nIdPMType As Integer = CType(rwPaynAdj("IDPMTYPE"), Integer)
        ' A positive IDCOPAY replaces the payment type with "Credit Applied", still after the
        ' prefix.
        If CType(rwPaynAdj("IDCOPAY"), Integer) > 0 Then
            GetPMTypeName = sStrCheckNo & "Credit Applied"
            Return GetPMTypeName
        End If
        Select Case nIdPMType
            Case CN_CASH_1
                GetPMTypeName = sStrCheckNo & "Cash"
            Case CN_CHECK_2
                GetPMTypeName = sStrCheckNo & "Check"
            Case CN_CREDITCARD_3
                GetPMTypeName = sStrCheckNo & "Credit Card"
            Case CN_EFT_4
                GetPMTypeName = sStrCheckNo & "EFT"
            ' An unknown type leaves only the prefix, which may be empty.
            Case Else
                GetPMTypeName = sStrCheckNo

        End Select
    End Function

    Friend Function GetCheckNo(ByVal rwPaynAdj As DataRow) As String
        GetCheckNo = ""
        Dim sStr As String = ""
        If rwPaynAdj Is Nothing Then Return ""
        ' DBNull or blank CHECKNO returns "". Otherwise only the first space-separated token is
        ' kept, so "12345 ACH" gives "12345".
        If rwPaynAdj("CHECKNO").ToString.Trim.Length = 0 Then Return ""

        If rwPaynAdj("CHECKNO").ToString.Trim.Split(" "c).Length > 0 Then
            sStr = rwPaynAdj("CHECKNO").ToString.Trim.Split(" "c)(0).ToString
        End If
        GetCheckNo = sStr
    End Function


#Region " TimeSec "
    Friend TimeSecValueStart As Long
    Friend TimeSecValue As Long
    Friend TimeSecFreq As Long

    ''' <summary>
    ''' Start measurement for outputs to ListView TrWin
    ''' </summary>
    ''' <remarks>Call again to reset tiimer</remarks>
    Friend Sub TimeSecStart()
        ' Outside dev mode no start value is recorded, and TimeSecGetValue returns 0.
        If IsDev Then
            W32.QueryPerformanceCounter(TimeSecValueStart)
            W32.QueryPerformanceFrequency(TimeSecFreq)
        End If
    End Sub

    ''' <summary>
    ''' Start measurement for outputs to ListView TrWin
    ''' Show time value (in sec)
    ''' </summary>
    ''' <param name="Str1">Enter task text.</param>
    ''' <remarks>Call again to reset timer</remarks>
    Friend Sub TimeSecStart(ByVal Str1 As String)
        If IsDev Then
            _trAddItem(Str1)
            W32.QueryPerformanceCounter(TimeSecValueStart)
            W32.QueryPerformanceFrequency(TimeSecFreq)
        End If
    End Sub

    ''' <summary>
    ''' Show time value (in sec)
    ''' </summary>
    ''' <remarks>
    ''' Stays active, you can call it many times by schedule 
    ''' </remarks>
    Friend Function TimeSecGetValue() As Double
        If IsDev Then
            W32.QueryPerformanceCounter(TimeSecValue)
            ' Counter ticks divided by ticks per second, so 3,500,000 ticks at 10,000,000 per
            ' second gives 0.35 s. TimeSecStart must run first: with TimeSecFreq still zero the
            ' Double division gives Infinity or NaN instead of an error.
            TimeSecGetValue = (TimeSecValue - TimeSecValueStart) / TimeSecFreq
        Else
            TimeSecGetValue = 0.0
        End If
    End Function

    Friend Function TimeSecGetValueAsString() As String
        If IsDev Then
            ' "N3" keeps three decimals, so 0.35 shows as "0.350" with the current culture's
            ' separators.
            Return TimeSecGetValue().ToString("N3")
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Show time value (in sec)
    ''' </summary>
    ''' <remarks>
    ''' Stays active, you can call it many times by schedule 
    ''' </remarks>
    Friend Sub TimeSecShow(ByVal Str1 As String)
        If IsDev Then
            _trAddItem(TimeSecGetValue().ToString("N3"), Str1)
        End If
    End Sub

#End Region ' TimeSec

    ''' <summary>
    ''' Returns the short path name for a specified long file pathname.
    ''' </summary>
    ''' <param name="LongFileName">The path name to convert to a short path name. The path name can specify a file or a directory.</param>
    ''' <returns>If the function succeeds, the return value is the short path name. If the short form is longer than lpszShortPath, the function fails and returns an empty string.</returns>
    ''' <remarks>
    ''' This function does not verify the existence of the path name specified by the lpszLongPath parameter.
    ''' The GetShortPathName function expects a null-terminated string with a valid path. It does not accept a string with a corrupted format, with missing backslashes, and so on.
    ''' If the lpszLongPath string contains the path to a file that does not yet exist—for example, when calling GetShortPathName to determine the filename to be used when creating a new file—the function will combine the long directory name with the specified short file name.
    ''' </remarks>
    Friend Function GetShortFileName(ByVal LongFileName As String) As String
        Dim b As New StringBuilder(1024)
        Dim iLen As Integer = GetShortPathName(LongFileName, b, 1024)
        ' Zero from GetShortPathName means failure, reported as "".
        If iLen = 0 Then Return ""
        Return b.ToString
    End Function

    ''' <summary>
    ''' Create directory and return true at success operation 
    ''' </summary>
    ''' <param name="sDir"></param>
    ''' <returns>true - success, false - failure</returns>
    ''' <remarks></remarks>
    Friend Function CreateDirectory(ByVal sDir As String) As Boolean
        Try
            ' Creates any missing parent folders and succeeds if the folder already exists. Any
            ' failure returns False without a message.
            System.IO.Directory.CreateDirectory(sDir)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Copy file in the other directory, overwrite file is not allowed
    ''' </summary>
    ''' <param name="sFilePath1"></param>
    ''' <param name="sFilepath2"></param>
    ''' <returns>true - success, false - failure</returns>
    ''' <remarks></remarks>
    Friend Function FileCopy(ByVal sFilePath1 As String, ByVal sFilepath2 As String) As Boolean
        Try
            ' Without the overwrite flag an existing destination throws, which shows the dialog
            ' and returns False.
            System.IO.File.Copy(sFilePath1, sFilepath2)
        Catch ex As Exception
            MsgBox("Cannot copy file:" & sFilePath1 & " to " & sFilepath2 & vbCr & ex.ToString, MsgBoxStyle.Critical, C_MED)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Copy file in the other directory, overwrite file is  allowed
    ''' </summary>
    ''' <param name="sFilePath1"></param>
    ''' <param name="sFilepath2"></param>
    ''' <returns>true - success, false - failure</returns>
    ''' <remarks></remarks>
    Friend Function FileCopy(ByVal sFilePath1 As String, ByVal sFilepath2 As String, ByVal IsOverWrite As Boolean) As Boolean
        Try
            System.IO.File.Copy(sFilePath1, sFilepath2, IsOverWrite)
        Catch ex As Exception
            MsgBox("Cannot copy file:" & sFilePath1 & " to " & sFilepath2 & vbCr & ex.ToString, MsgBoxStyle.Critical, C_MED)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Delete file
    ''' </summary>
    ''' <param name="sFilePath"></param>
    ''' <param name="sFileName"></param>
    ''' <returns> True - success</returns>
    ''' <remarks></remarks>
    Friend Function FileDelete(ByVal sFilePath As String, ByVal sFileName As String) As Boolean
        Try
            ' The two parts are joined as is, so sFilePath must end with a separator. File.Delete
            ' does not throw for a missing file, so that case returns True.
            System.IO.File.Delete(sFilePath & sFileName)
        Catch ex As Exception
            MsgBox("Cannot delete file:" & sFilePath & sFileName & vbCr & ex.ToString, MsgBoxStyle.Critical, C_MED)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Delete all files in the folder
    ''' </summary>
    ''' <param name="sPath"></param>
    ''' <returns> True - success</returns>
    ''' <remarks></remarks>
    Friend Function DeleteFolder(ByVal sPath As String) As Boolean
        Try
            ' A missing folder counts as success. Only top-level files are deleted, and
            ' Directory.Delete is not recursive, so a subfolder makes it throw and the function
            ' return False.
            If Directory.Exists(sPath) = True Then
                Dim sFilenames As String() = Directory.GetFiles(sPath)
                Dim I As Integer
                For I = 0 To sFilenames.Length - 1
                    File.Delete(sFilenames(I))
                Next
                Directory.Delete(sPath)
                Return True
            End If
        Catch ex As Exception
            mse("Er309, path:" & sPath & vbCr & ex.ToString)
            Return False
        End Try
        Return True
    End Function

    Friend Function WriteToFile(ByVal sFileFullName As String, ByVal sText As String) As Boolean
        WriteToFile = True

        ' AppendText creates the file when it is missing and otherwise appends. No line break is
        ' added after sText, and the result stays True unless writing throws.
        Try
            Dim sw As StreamWriter
            ' Create StreamWriter to write 
            sw = File.AppendText(sFileFullName)

            ' Write to file 
            sw.Write(sText)
            ' Close StreamWriter 
            sw.Close()
        Catch ex As Exception
            ms("Error write to file:" & sFileFullName & ex.ToString)
            WriteToFile = False
        End Try
    End Function

    Friend Function ReadRMFile(ByVal sFileFullName As String) As String
        ReadRMFile = ""
        Try
            Using objReader As New System.IO.StreamReader(RM.GetFileAsStream(sFileFullName))
                ReadRMFile = objReader.ReadToEnd()
            End Using
        Catch ex As Exception
            ms("Error read from file:" & sFileFullName & ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Read files block by block
    ''' </summary>
    ''' <param name="sFile"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' if sFile not exist ===> returned empty string, no error message
    ''' </remarks>
    Friend Function ReadFile(ByVal sFile As String) As String
        Dim sFileContent As String = ""
        ' A missing file, an empty file and a failed read all return "", so callers cannot tell
        ' them apart. The whole file is read in one call.
        If System.IO.File.Exists(sFile) = False Then Return ""
        Try
            Dim objReader As New System.IO.StreamReader(sFile)
            sFileContent = objReader.ReadToEnd()
            objReader.Close()
        Catch ex As Exception
            ms("Error read from file:" & sFile & ex.ToString)
        End Try
        Return sFileContent
    End Function

    ''' <summary>
    ''' Read line by line
    ''' </summary>
    ''' <param name="sFile"></param>
    ''' <returns>read file and put lines in arraylist</returns>
    ''' <remarks></remarks>
    Friend Function ReadFileGetLines(ByVal sFile As String) As ArrayList
        Dim aRet As New ArrayList()
        ' Nothing is caught here: a missing or unreadable file throws to the caller. Lines come
        ' back without terminators, and an empty file gives an empty list.
        Dim objReader As StreamReader = File.OpenText(sFile)
        Dim s As String = objReader.ReadLine()
        Do While (Not (s) Is Nothing)
            aRet.Add(s)
            s = objReader.ReadLine()
        Loop
        objReader.Close()
        Return aRet
    End Function

#Region " Integration VRI "
    ''' <summary>
    ''' Second switch for ms; both it and IsDev must be set.
    ''' </summary>
    Friend IsDevShowMS As Boolean
    ''' <summary>
    ''' Control the output of errors in the control FrShowError  
    ''' has property ShowFormErrorMessages 
    ''' This is set outside the interface (or manually).
    ''' </summary>
    ''' <remarks></remarks>
    Friend ShowFormErrorMessages As Boolean

#End Region

    Friend CN_CASH_1 As Integer = 1
    Friend CN_CHECK_2 As Integer = 2
    Friend CN_CREDITCARD_3 As Integer = 3
    Friend CN_EFT_4 As Integer = 4


    ''' <summary>
    ''' While set, ShowErrorBase shows no error dialog.
    ''' </summary>
    Friend IsShutDownAfterReindex As Boolean

    ''' <summary>
    ''' Caption for the file copy and delete error dialogs.
    ''' </summary>
    Friend C_MED As String = "RalmeVio PM"

End Module
