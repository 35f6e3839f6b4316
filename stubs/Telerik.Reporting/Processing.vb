' Stand-in for the Telerik Reporting engine (Telerik.Reporting.dll), namespace
' Telerik.Reporting.Processing: processing a report definition into plain text. Written from the
' project's callers, not a renderer: it raises NeedDataSource (when no DataSource is set) and each
' item's ItemDataBinding, walks the data rows through the groups and sections, evaluates the items'
' values (literals, Fields, Parameters, Sum/Count/Avg/Min/Max, Trim, CDate, Now, RowNumber,
' PageNumber/PageCount, the report class's Public Shared functions, + - * / Mod & and
' comparisons), applies the formats and the conditional formatting rules that hide items, and lays
' each section out as lines of text by the items' positions. A subreport's report is processed in place, under the row that holds it.
Imports System.Globalization
Imports System.Text

Namespace Telerik.Reporting.Processing

    Public Interface IDataObject
        Default ReadOnly Property Item(name As String) As Object
        ReadOnly Property RawData As Object
    End Interface

    ''' <summary>One data row: a DataRowView, a DataRow or any object read by its properties.</summary>
    Friend Class DataObject
        Implements IDataObject

        Private ReadOnly mRaw As Object

        Friend Sub New(raw As Object)
            mRaw = raw
        End Sub

        Public ReadOnly Property RawData As Object Implements IDataObject.RawData
            Get
                Return mRaw
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object Implements IDataObject.Item
            Get
                Dim row As DataRow = Nothing
                If TypeOf mRaw Is DataRowView Then row = CType(mRaw, DataRowView).Row
                If TypeOf mRaw Is DataRow Then row = CType(mRaw, DataRow)
                If row IsNot Nothing Then
                    If Not row.Table.Columns.Contains(name) Then Return Nothing
                    If TypeOf mRaw Is DataRowView Then Return CType(mRaw, DataRowView)(name)
                    Return row(name)
                End If
                If mRaw Is Nothing Then Return Nothing
                Dim prop = mRaw.GetType().GetProperty(name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
                If prop IsNot Nothing Then Return prop.GetValue(mRaw, Nothing)
                Dim fld = mRaw.GetType().GetField(name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
                If fld IsNot Nothing Then Return fld.GetValue(mRaw)
                Return Nothing
            End Get
        End Property

        ''' <summary>The rows of a data source: a DataSet's first table, a DataTable's default view,
        ''' a DataView, any other list, or a single object.</summary>
        Friend Shared Function RowsOf(source As Object) As List(Of DataObject)
            Dim rows As New List(Of DataObject)
            If TypeOf source Is DataSet Then
                Dim ds = CType(source, DataSet)
                source = If(ds.Tables.Count > 0, ds.Tables(0), Nothing)
            End If
            If TypeOf source Is DataTable Then source = CType(source, DataTable).DefaultView
            If source Is Nothing Then
                Return rows
            ElseIf TypeOf source Is IEnumerable AndAlso Not TypeOf source Is String Then
                For Each o As Object In CType(source, IEnumerable)
                    rows.Add(New DataObject(o))
                Next
            Else
                rows.Add(New DataObject(source))
            End If
            Return rows
        End Function
    End Class

    ''' <summary>An item as processed for one data row: the sender of ItemDataBinding.</summary>
    Public Class ReportItemBase
        Private ReadOnly mDefinition As Telerik.Reporting.ReportItemBase
        Private ReadOnly mDataObject As IDataObject

        Friend Sub New(definition As Telerik.Reporting.ReportItemBase, dataObject As IDataObject)
            mDefinition = definition
            mDataObject = If(dataObject, New DataObject(Nothing))
        End Sub

        Public ReadOnly Property ItemDefinition As Telerik.Reporting.ReportItemBase
            Get
                Return mDefinition
            End Get
        End Property

        Public ReadOnly Property DataObject As IDataObject
            Get
                Return mDataObject
            End Get
        End Property
    End Class

    ''' <summary>A text item as processed for one data row: a value set here is shown as it is.</summary>
    Public Class TextBox
        Inherits ReportItemBase

        Public Property Value As Object

        Friend Sub New(definition As Telerik.Reporting.ReportItemBase, dataObject As IDataObject)
            MyBase.New(definition, dataObject)
        End Sub
    End Class

    ''' <summary>Where an expression is evaluated: the current row and the rows aggregates run over.</summary>
    Friend Class Scope
        Friend Definition As Telerik.Reporting.Report
        Friend Row As DataObject
        Friend Rows As List(Of DataObject)
        Friend RowNumber As Integer

        Friend Function WithRow(r As DataObject, number As Integer) As Scope
            Return New Scope With {.Definition = Definition, .Row = r, .Rows = Rows, .RowNumber = number}
        End Function
    End Class

    ''' <summary>A processed report: the lines of text it shows and its data rows.</summary>
    Public Class Report
        Inherits ReportItemBase

        Private Class Cell
            Friend X As Double
            Friend Y As Double
            Friend Text As String
        End Class

        Friend ReadOnly Lines As New List(Of String)
        Friend ReadOnly Rows As List(Of DataObject)

        Friend Sub New(definition As Telerik.Reporting.Report)
            MyBase.New(definition, Nothing)
            If definition.DataSource Is Nothing Then definition.RaiseNeedDataSource()
            Rows = Processing.DataObject.RowsOf(definition.DataSource)
            Dim all As New Scope With {.Definition = definition, .Rows = Rows, .Row = If(Rows.Count > 0, Rows(0), New DataObject(Nothing)), .RowNumber = 1}

            RenderSections(Of PageHeaderSection)(definition, all)
            RenderSections(Of ReportHeaderSection)(definition, all)
            RenderGroups(definition, 0, Rows, all)
            RenderSections(Of ReportFooterSection)(definition, all)
            RenderSections(Of PageFooterSection)(definition, all)
        End Sub

        Private Sub RenderSections(Of T As ReportSectionBase)(definition As Telerik.Reporting.Report, scope As Scope)
            For Each s As Telerik.Reporting.ReportItemBase In definition.Items
                If TypeOf s Is T Then RenderSection(CType(s, ReportSectionBase), scope)
            Next
        End Sub

        ''' <summary>Splits the rows by the keys of group level, in the order the keys first appear,
        ''' with the group's header and footer around each part; the detail runs for each row.</summary>
        Private Sub RenderGroups(definition As Telerik.Reporting.Report, level As Integer, rows As List(Of DataObject), outer As Scope)
            If level >= definition.Groups.Count Then
                For i As Integer = 0 To rows.Count - 1
                    Dim rowScope As New Scope With {.Definition = definition, .Row = rows(i), .Rows = New List(Of DataObject) From {rows(i)}, .RowNumber = i + 1}
                    For Each s As Telerik.Reporting.ReportItemBase In definition.Items
                        If TypeOf s Is DetailSection Then RenderSection(CType(s, ReportSectionBase), rowScope)
                    Next
                Next
                Return
            End If
            Dim grp As Group = definition.Groups(level)
            Dim keys As New List(Of String)
            Dim parts As New Dictionary(Of String, List(Of DataObject))
            For i As Integer = 0 To rows.Count - 1
                Dim key As New StringBuilder
                For Each g As Grouping In grp.Groupings
                    If String.IsNullOrEmpty(g.Expression) Then Continue For
                    key.Append(Convert.ToString(Evaluate(g.Expression, outer.WithRow(rows(i), i + 1), True), CultureInfo.InvariantCulture)).Append(ChrW(1))
                Next
                If Not parts.ContainsKey(key.ToString) Then
                    keys.Add(key.ToString)
                    parts(key.ToString) = New List(Of DataObject)
                End If
                parts(key.ToString).Add(rows(i))
            Next
            For Each k As String In keys
                Dim part = parts(k)
                Dim groupScope As New Scope With {.Definition = definition, .Row = part(0), .Rows = part, .RowNumber = 1}
                RenderSection(grp.GroupHeader, groupScope)
                RenderGroups(definition, level + 1, part, groupScope)
                RenderSection(grp.GroupFooter, groupScope)
            Next
        End Sub

        Private Sub RenderSection(section As ReportSectionBase, scope As Scope)
            If section Is Nothing OrElse Not section.Visible Then Return
            section.RaiseItemDataBinding(New ReportItemBase(section, scope.Row))
            Dim cells As New List(Of Cell)
            Dim subLines As New List(Of String)
            CollectItems(section.Items, 0, 0, scope, cells, subLines)
            ' Items whose tops lie within a tenth of an inch of a line's first item share that line;
            ' columns at ten characters an inch.
            Dim byTop = cells.OrderBy(Function(c) c.Y).ToList
            Dim lineOf As New Dictionary(Of Cell, Integer)
            Dim lineTop As Double = Double.NaN
            For Each c As Cell In byTop
                If Double.IsNaN(lineTop) OrElse c.Y - lineTop >= 0.1 Then lineTop = c.Y
                lineOf(c) = CInt(Math.Round(lineTop * 1000))
            Next
            Dim line As New StringBuilder
            Dim current As Integer = Integer.MinValue
            For Each c As Cell In byTop.OrderBy(Function(k) lineOf(k)).ThenBy(Function(k) k.X)
                If current <> Integer.MinValue AndAlso lineOf(c) <> current Then
                    If line.ToString.Trim.Length > 0 Then Lines.Add(line.ToString.TrimEnd)
                    line.Clear()
                End If
                current = lineOf(c)
                Dim col As Integer = CInt(Math.Max(0, c.X) * 10)
                If line.Length < col Then
                    line.Append(" "c, col - line.Length)
                ElseIf line.Length > 0 Then
                    line.Append(" "c)
                End If
                line.Append(c.Text)
            Next
            If line.ToString.Trim.Length > 0 Then Lines.Add(line.ToString.TrimEnd)
            Lines.AddRange(subLines)
        End Sub

        Private Sub CollectItems(items As IEnumerable(Of Telerik.Reporting.ReportItemBase), offX As Double, offY As Double, scope As Scope, cells As List(Of Cell), subLines As List(Of String))
            For Each it As Telerik.Reporting.ReportItemBase In items
                If it Is Nothing OrElse Not it.Visible OrElse Not it.Style.Visible Then Continue For
                Dim processed = If(TypeOf it Is TextItemBase, New TextBox(it, scope.Row), New ReportItemBase(it, scope.Row))
                it.RaiseItemDataBinding(processed)
                Dim x As Double = offX, y As Double = offY
                Dim ri = TryCast(it, ReportItem)
                If ri IsNot Nothing Then
                    If IsHidden(ri, scope) Then Continue For
                    x += ri.Location.X.Inches
                    y += ri.Location.Y.Inches
                End If
                If TypeOf it Is TextItemBase Then
                    Dim tb = CType(it, TextItemBase)
                    Dim text As String = FormatValue(tb, scope, CType(processed, TextBox).Value)
                    cells.Add(New Cell With {.X = x, .Y = y, .Text = text})
                ElseIf TypeOf it Is Table Then
                    Dim tbl = CType(it, Table)
                    For Each kv In tbl.Body.Cells
                        Dim cx As Double = x, cy As Double = y
                        For c As Integer = 0 To Math.Min(kv.Key.X, tbl.Body.Columns.Count) - 1
                            cx += tbl.Body.Columns(c).Width.Inches
                        Next
                        For r As Integer = 0 To Math.Min(kv.Key.Y, tbl.Body.Rows.Count) - 1
                            cy += tbl.Body.Rows(r).Height.Inches
                        Next
                        CollectItems({kv.Value}, cx - kv.Value.Location.X.Inches, cy - kv.Value.Location.Y.Inches, scope, cells, subLines)
                    Next
                ElseIf TypeOf it Is SubReport Then
                    Dim src = TryCast(CType(it, SubReport).ReportSource, InstanceReportSource)
                    If src IsNot Nothing AndAlso src.ReportDocument IsNot Nothing Then
                        ' The subreport's lines are appended after the section's own lines,
                        ' indented four spaces, rather than placed at the item's position as in
                        ' Telerik Reporting; a report source other than InstanceReportSource
                        ' prints nothing in this stub.
                        Dim inner As New Report(src.ReportDocument)
                        For Each l As String In inner.Lines
                            subLines.Add("    " & l)
                        Next
                    End If
                Else
                    CollectItems(it.Items, x, y, scope, cells, subLines)
                End If
            Next
        End Sub

        ''' <summary>True when a formatting rule that hides the item, or paints its text in its background
        ''' colour (white when none is set), has all its filters holding.</summary>
        Private Shared Function IsHidden(item As ReportItem, scope As Scope) As Boolean
            Dim back As Color = If(item.Style.BackgroundColor.IsEmpty, Color.White, item.Style.BackgroundColor)
            ' Rules are read here only to hide items: any other style a matching rule sets never
            ' reaches the output, unlike Telerik Reporting, which applies the matching rule's
            ' style.
            For Each rule As Drawing.FormattingRule In item.ConditionalFormatting
                Dim hides As Boolean = (rule.Style.IsVisibleSet AndAlso Not rule.Style.Visible) OrElse
                                       (rule.Style.IsColorSet AndAlso rule.Style.Color.ToArgb = back.ToArgb)
                If hides AndAlso Matches(rule.Filters, scope) Then Return True
            Next
            Return False
        End Function

        Friend Shared Function Matches(filters As FilterCollection, scope As Scope) As Boolean
            For Each f As Filter In filters
                Dim left As Object = Evaluate(f.Expression, scope, True)
                Dim right As Object = Evaluate(f.Value, scope, False)
                If Not Expression.AreEqual(left, right) Then Return False
            Next
            Return True
        End Function

        ''' <summary>"=expression" is evaluated; otherwise the text is a field name (asField) or a literal.</summary>
        Friend Shared Function Evaluate(text As String, scope As Scope, asField As Boolean) As Object
            If text Is Nothing Then Return Nothing
            If text.TrimStart.StartsWith("=") Then
                Try
                    Return Expression.Compile(text.TrimStart.Substring(1))(scope)
                Catch ex As Exception
                    Return "#ERROR: " & ex.Message
                End Try
            End If
            If asField Then Return scope.Row(text.Trim)
            Return text
        End Function

        Private Shared Function FormatValue(tb As TextItemBase, scope As Scope, value As Object) As String
            Dim v As Object = If(value, Evaluate(tb.Value, scope, False))
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            Dim s As String
            If String.IsNullOrEmpty(tb.Format) Then
                s = Convert.ToString(v, CultureInfo.CurrentCulture)
            Else
                s = String.Format(CultureInfo.CurrentCulture, tb.Format, v)
            End If
            ' CanGrow, CanShrink, Multiline and TextWrap are never read in this stub; each value
            ' stays on one output line with its line breaks turned into spaces, unlike Telerik
            ' Reporting, which wraps and grows text items.
            Return s.Replace(vbCrLf, " ").Replace(vbLf, " ").Replace(vbCr, " ")
        End Function
    End Class

    ''' <summary>The report expression language, as far as the project's reports use it.</summary>
    Friend Class Expression
        Private ReadOnly mTokens As New List(Of String)
        Private mPos As Integer
        Private Const StringMark As Char = ChrW(2)

        Private Shared ReadOnly Cache As New Dictionary(Of String, Func(Of Scope, Object))

        Friend Shared Function Compile(text As String) As Func(Of Scope, Object)
            SyncLock Cache
                Dim f As Func(Of Scope, Object) = Nothing
                If Cache.TryGetValue(text, f) Then Return f
                Dim p As New Expression(text)
                f = p.ParseComparison()
                If p.mPos < p.mTokens.Count Then Throw New FormatException("Unexpected '" & p.mTokens(p.mPos) & "'")
                Cache(text) = f
                Return f
            End SyncLock
        End Function

        Private Sub New(text As String)
            Dim i As Integer = 0
            While i < text.Length
                Dim c As Char = text(i)
                If Char.IsWhiteSpace(c) Then
                    i += 1
                ElseIf c = """"c Then
                    Dim sb As New StringBuilder
                    i += 1
                    While i < text.Length
                        If text(i) = """"c Then
                            If i + 1 < text.Length AndAlso text(i + 1) = """"c Then
                                sb.Append(""""c) : i += 2 : Continue While
                            End If
                            Exit While
                        End If
                        sb.Append(text(i)) : i += 1
                    End While
                    i += 1
                    mTokens.Add(StringMark & sb.ToString)
                ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c Then
                    Dim st As Integer = i
                    While i < text.Length AndAlso (Char.IsLetterOrDigit(text(i)) OrElse text(i) = "_"c OrElse text(i) = "."c)
                        i += 1
                    End While
                    mTokens.Add(text.Substring(st, i - st))
                ElseIf i + 1 < text.Length AndAlso (text.Substring(i, 2) = "<>" OrElse text.Substring(i, 2) = "<=" OrElse text.Substring(i, 2) = ">=") Then
                    mTokens.Add(text.Substring(i, 2)) : i += 2
                Else
                    mTokens.Add(c.ToString) : i += 1
                End If
            End While
        End Sub

        Private Function Peek() As String
            Return If(mPos < mTokens.Count, mTokens(mPos), "")
        End Function

        Private Function [Next]() As String
            mPos += 1
            Return mTokens(mPos - 1)
        End Function

        Private Function ParseComparison() As Func(Of Scope, Object)
            Dim left = ParseAdditive()
            Dim op As String = Peek()
            If op = "=" OrElse op = "<>" OrElse op = "<" OrElse op = ">" OrElse op = "<=" OrElse op = ">=" Then
                [Next]()
                Dim right = ParseAdditive()
                Return Function(s)
                           Dim a = left(s), b = right(s)
                           Select Case op
                               Case "=" : Return AreEqual(a, b)
                               Case "<>" : Return Not AreEqual(a, b)
                           End Select
                           Dim c As Integer = Comparer.DefaultInvariant.Compare(Normal(a), Normal(b))
                           Select Case op
                               Case "<" : Return c < 0
                               Case ">" : Return c > 0
                               Case "<=" : Return c <= 0
                               Case Else : Return c >= 0
                           End Select
                       End Function
            End If
            Return left
        End Function

        Private Function ParseAdditive() As Func(Of Scope, Object)
            Dim left = ParseTerm()
            While Peek() = "+" OrElse Peek() = "-" OrElse Peek() = "&"
                Dim op As String = [Next]()
                Dim l = left, r = ParseTerm()
                left = Function(s)
                           Dim a = l(s), b = r(s)
                           If op = "&" OrElse (op = "+" AndAlso (TypeOf a Is String OrElse TypeOf b Is String)) Then Return AsText(a) & AsText(b)
                           If IsNull(a) OrElse IsNull(b) Then Return Nothing
                           If op = "+" Then Return Convert.ToDecimal(a) + Convert.ToDecimal(b)
                           Return Convert.ToDecimal(a) - Convert.ToDecimal(b)
                       End Function
            End While
            Return left
        End Function

        Private Function ParseTerm() As Func(Of Scope, Object)
            Dim left = ParseUnary()
            While Peek() = "*" OrElse Peek() = "/" OrElse String.Equals(Peek(), "Mod", StringComparison.OrdinalIgnoreCase)
                Dim op As String = [Next]().ToUpperInvariant
                Dim l = left, r = ParseUnary()
                left = Function(s)
                           Dim a = l(s), b = r(s)
                           If IsNull(a) OrElse IsNull(b) Then Return Nothing
                           Select Case op
                               Case "*" : Return Convert.ToDecimal(a) * Convert.ToDecimal(b)
                               Case "/" : Return Convert.ToDecimal(a) / Convert.ToDecimal(b)
                               Case Else : Return Convert.ToInt64(a) Mod Convert.ToInt64(b)
                           End Select
                       End Function
            End While
            Return left
        End Function

        Private Function ParseUnary() As Func(Of Scope, Object)
            If Peek() = "-" Then
                [Next]()
                Dim inner = ParseUnary()
                Return Function(s) If(IsNull(inner(s)), Nothing, CObj(-Convert.ToDecimal(inner(s))))
            End If
            Return ParsePrimary()
        End Function

        Private Function ParsePrimary() As Func(Of Scope, Object)
            Dim t As String = [Next]()
            If t = "(" Then
                Dim inner = ParseComparison()
                Expect(")")
                Return inner
            End If
            If t.StartsWith(StringMark) Then
                Dim lit As String = t.Substring(1)
                Return Function(s) lit
            End If
            If Char.IsDigit(t(0)) Then
                Dim num As Decimal = Decimal.Parse(t, CultureInfo.InvariantCulture)
                If num = Decimal.Truncate(num) AndAlso Not t.Contains(".") Then
                    Dim n As Integer = CInt(num)
                    Return Function(s) n
                End If
                Return Function(s) num
            End If
            If Peek() = "(" Then
                [Next]()
                Dim args As New List(Of Func(Of Scope, Object))
                If Peek() <> ")" Then
                    args.Add(ParseComparison())
                    While Peek() = ","
                        [Next]()
                        args.Add(ParseComparison())
                    End While
                End If
                Expect(")")
                Return CallFunction(t, args)
            End If
            Return Identifier(t)
        End Function

        Private Sub Expect(tok As String)
            If Peek() <> tok Then Throw New FormatException("'" & tok & "' expected")
            [Next]()
        End Sub

        Private Shared Function Identifier(name As String) As Func(Of Scope, Object)
            Dim parts() As String = name.Split("."c)
            Select Case parts(0).ToUpperInvariant
                Case "FIELDS"
                    Dim field As String = name.Substring(parts(0).Length + 1)
                    Return Function(s) s.Row(field)
                Case "PARAMETERS"
                    Dim param As String = parts(1)
                    Return Function(s) s.Definition.ReportParameters(param).Value
                Case "PAGENUMBER", "PAGECOUNT"
                    ' Both give 1 in this stub, which lays out no pages, unlike Telerik Reporting,
                    ' which gives the current page's number and the number of pages.
                    Return Function(s) 1
                Case "NOW"
                    Return Function(s) Date.Now
                Case "TRUE"
                    Return Function(s) True
                Case "FALSE"
                    Return Function(s) False
                Case "NOTHING", "NULL"
                    Return Function(s) Nothing
            End Select
            Return Function(s) s.Row(name)
        End Function

        Private Shared Function CallFunction(name As String, args As List(Of Func(Of Scope, Object))) As Func(Of Scope, Object)
            Dim arg0 As Func(Of Scope, Object) = If(args.Count > 0, args(0), Function(s) 1)
            Select Case name.ToUpperInvariant
                Case "SUM", "COUNT", "AVG", "MIN", "MAX"
                    Dim fn As String = name.ToUpperInvariant
                    Return Function(s)
                               Dim values As New List(Of Object)
                               For i As Integer = 0 To s.Rows.Count - 1
                                   Dim v = arg0(s.WithRow(s.Rows(i), i + 1))
                                   If Not IsNull(v) Then values.Add(v)
                               Next
                               If fn = "COUNT" Then Return values.Count
                               If values.Count = 0 Then Return Nothing
                               Select Case fn
                                   Case "SUM" : Return values.Sum(Function(v) Convert.ToDecimal(v))
                                   Case "AVG" : Return values.Average(Function(v) Convert.ToDecimal(v))
                               End Select
                               Dim best As Object = values(0)
                               For Each v In values
                                   Dim c As Integer = Comparer.DefaultInvariant.Compare(Normal(v), Normal(best))
                                   If (fn = "MIN" AndAlso c < 0) OrElse (fn = "MAX" AndAlso c > 0) Then best = v
                               Next
                               Return best
                           End Function
                Case "TRIM"
                    Return Function(s) AsText(arg0(s)).Trim
                Case "CDATE"
                    Return Function(s)
                               Dim v = arg0(s)
                               If TypeOf v Is Date Then Return v
                               Return Date.Parse(AsText(v), CultureInfo.InvariantCulture)
                           End Function
                Case "NOW"
                    Return Function(s) Date.Now
                Case "ROWNUMBER"
                    Return Function(s) s.RowNumber
            End Select
            ' A user function: a Public Shared function of the report's class, called by its name.
            Return Function(s)
                       Dim values As Object() = args.Select(Function(a) a(s)).ToArray
                       For Each m As Reflection.MethodInfo In s.Definition.GetType().GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
                           Dim ps = m.GetParameters
                           If Not String.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase) OrElse ps.Length <> values.Length Then Continue For
                           For i As Integer = 0 To values.Length - 1
                               values(i) = If(IsNull(values(i)), Nothing, Convert.ChangeType(values(i), ps(i).ParameterType, CultureInfo.InvariantCulture))
                           Next
                           Return m.Invoke(Nothing, values)
                       Next
                       Throw New NotSupportedException("Function " & name)
                   End Function
        End Function

        Private Shared Function IsNull(v As Object) As Boolean
            Return v Is Nothing OrElse TypeOf v Is DBNull
        End Function

        Private Shared Function AsText(v As Object) As String
            If IsNull(v) Then Return ""
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>Numbers compare as decimals; other values as they are.</summary>
        Private Shared Function Normal(v As Object) As Object
            If IsNull(v) Then Return Nothing
            If TypeOf v Is Date OrElse TypeOf v Is String OrElse TypeOf v Is Boolean Then Return v
            Try
                Return Convert.ToDecimal(v)
            Catch ex As Exception
                Return v
            End Try
        End Function

        ''' <summary>Equality as filters use it: a text side is read as the other side's type.</summary>
        Friend Shared Function AreEqual(a As Object, b As Object) As Boolean
            If IsNull(a) OrElse IsNull(b) Then Return IsNull(a) AndAlso IsNull(b)
            If TypeOf a Is String AndAlso Not TypeOf b Is String Then
                Dim t = a : a = b : b = t
            End If
            If TypeOf b Is String AndAlso Not TypeOf a Is String Then
                Dim sb As String = CStr(b)
                If TypeOf a Is Date Then
                    Dim d As Date
                    If Date.TryParse(sb, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return CDate(a) = d
                    Return False
                End If
                If TypeOf a Is Boolean Then Return String.Equals(a.ToString, sb.Trim, StringComparison.OrdinalIgnoreCase)
                Dim n As Decimal
                If Decimal.TryParse(sb, NumberStyles.Any, CultureInfo.InvariantCulture, n) Then
                    Try
                        Return Convert.ToDecimal(a) = n
                    Catch ex As Exception
                        Return False
                    End Try
                End If
                Return String.Equals(Convert.ToString(a, CultureInfo.InvariantCulture), sb)
            End If
            Return Object.Equals(Normal(a), Normal(b))
        End Function
    End Class

End Namespace
