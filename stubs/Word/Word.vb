' Plain stand-in for the host program Microsoft Word, which RalmeVio's WordManager drives through
' CreateObject("Word.Application") (Document Creator, recall letters, printing a patient's
' documents). Word is not to be had here; the VB runtime's CreateObject finds this class by its
' ProgId beside the program. Written from WordManager's calls, late-bound, with only the members it
' uses. A document is plain text in which each form field (a drop-down) or picture takes one
' character (Range's positions count a field as Word does, 17). It is saved as plain text with its
' fields written as {{DROPDOWN|n|entry 1|entry 2|...}} (n the chosen entry, from 1) and its
' pictures as {{PICTURE|file}}, and read back from that form.
' Printing draws the text, a drop-down showing its chosen entry, on the active printer.

Namespace Word

    <System.Runtime.InteropServices.ProgId("Word.Application")>
    Public Class Application
        Public ReadOnly Property Documents As Documents
        Public ReadOnly Property Selection As Selection
        ' Word's printer: the system's default until set.
        Public Property ActivePrinter As String = New System.Drawing.Printing.PrinterSettings().PrinterName

        Public Sub New()
            Documents = New Documents(Me)
            Selection = New Selection(Me)
        End Sub

        Public ReadOnly Property ActiveDocument As Document
            Get
                If Documents.Count = 0 Then Throw New InvalidOperationException("This command is not available because no document is open.")
                Return Documents(Documents.Count)
            End Get
        End Property

        ''' <summary>
        ''' Quit only empties the document list, so nothing is saved, nothing is asked and no
        ''' process ends. Word's Quit by default asks whether to save each changed document before
        ''' it closes.
        ''' </summary>
        Public Sub Quit()
            Documents.Items.Clear()
        End Sub
    End Class

    Public Class Documents
        Implements IEnumerable
        Private ReadOnly app As Application
        Friend ReadOnly Items As New List(Of Document)

        Friend Sub New(ByVal app As Application)
            Me.app = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Document
            Get
                Return Items(index - 1)
            End Get
        End Property

        Public Function Add() As Document
            Return Activate(New Document(app, ""))
        End Function

        Public Function Open(ByVal FileName As String) As Document
            Dim doc = New Document(app, FileName)
            doc.Load(System.IO.File.ReadAllText(FileName))
            Return Activate(doc)
        End Function

        Private Function Activate(ByVal doc As Document) As Document
            Items.Add(doc)
            app.Selection.SetRange(doc, 0, 0)
            Return doc
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    Public Class Document
        ' The character that stands for a form field or a picture in the text.
        Friend Const Mark As Char = ChrW(1)
        Private ReadOnly app As Application
        Friend ReadOnly Text As New System.Text.StringBuilder
        ' The fields and pictures, in the order of their marks in the text.
        Friend ReadOnly Inlines As New List(Of Object)
        Public Property FullName As String

        Friend Sub New(ByVal app As Application, ByVal fileName As String)
            Me.app = app
            FullName = fileName
        End Sub

        ''' <summary>Word's character positions, past the end taken as the end; a form field counts as Word's 17.</summary>
        Public Function Range(Optional ByVal Start As Object = Nothing, Optional ByVal [End] As Object = Nothing) As Range
            Return New Range(Me, If(Start Is Nothing, 0, IndexAt(CInt(Start))), If([End] Is Nothing, Text.Length, IndexAt(CInt([End]))))
        End Function

        Private Function IndexAt(ByVal position As Integer) As Integer
            Dim at = 0, n = 0
            For i = 0 To Text.Length - 1
                If at >= position Then Return i
                If Text(i) = Mark Then
                    at += If(TypeOf Inlines(n) Is FormField, 17, 1) : n += 1
                Else
                    at += 1
                End If
            Next
            Return Text.Length
        End Function

        Public ReadOnly Property FormFields As FormFields
            Get
                Return New FormFields(Me, 0, Text.Length)
            End Get
        End Property

        Public ReadOnly Property InlineShapes As InlineShapes
            Get
                Return New InlineShapes(Me)
            End Get
        End Property

        Friend ReadOnly Property Selection As Selection
            Get
                Return app.Selection
            End Get
        End Property

        ''' <summary>The place of an inline's mark in the text.</summary>
        Friend Function PositionOf(ByVal inline As Object) As Integer
            Dim n = Inlines.IndexOf(inline)
            For i = 0 To Text.Length - 1
                If Text(i) = Mark Then
                    If n = 0 Then Return i
                    n -= 1
                End If
            Next
            Return -1
        End Function

        ''' <summary>Inlines whose marks lie in [start, end).</summary>
        Friend Function InlinesIn(ByVal start As Integer, ByVal [end] As Integer) As List(Of Object)
            Dim found As New List(Of Object)
            Dim n = 0
            For i = 0 To Math.Min([end], Text.Length) - 1
                If Text(i) = Mark Then
                    If i >= start Then found.Add(Inlines(n))
                    n += 1
                End If
            Next
            Return found
        End Function

        Friend Sub Insert(ByVal position As Integer, ByVal s As String)
            Text.Insert(position, s)
        End Sub

        Friend Sub InsertInline(ByVal position As Integer, ByVal inline As Object)
            Inlines.Insert(InlinesIn(0, position).Count, inline)
            Text.Insert(position, Mark)
        End Sub

        Friend Sub Remove(ByVal start As Integer, ByVal [end] As Integer)
            For Each inline In InlinesIn(start, [end])
                Inlines.Remove(inline)
            Next
            Text.Remove(start, [end] - start)
        End Sub

        Public Sub SaveAs(ByVal FileName As String)
            Dim sb As New System.Text.StringBuilder
            Dim n = 0
            For Each c As Char In Text.ToString()
                If c = Mark Then
                    sb.Append(InlineText(Inlines(n))) : n += 1
                ElseIf c = vbCr OrElse c = vbLf Then
                    sb.Append(vbCrLf)
                Else
                    sb.Append(c)
                End If
            Next
            System.IO.File.WriteAllText(FileName, sb.ToString())
            FullName = FileName
        End Sub

        Private Shared Function InlineText(ByVal inline As Object) As String
            Dim field = TryCast(inline, FormField)
            If field Is Nothing Then Return "{{PICTURE|" & DirectCast(inline, InlineShape).FileName & "}}"
            Return "{{DROPDOWN|" & field.DropDown.Value & String.Concat(field.DropDown.ListEntries.Items.Select(Function(e) "|" & e.Name)) & "}}"
        End Function

        Friend Sub Load(ByVal saved As String)
            saved = saved.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
            Dim at = 0
            For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(saved, "\{\{(DROPDOWN|PICTURE)\|([^}]*)\}\}")
                Text.Append(saved, at, m.Index - at)
                at = m.Index + m.Length
                Dim parts = m.Groups(2).Value.Split("|"c)
                If m.Groups(1).Value = "PICTURE" Then
                    InsertInline(Text.Length, New InlineShape(Me, parts(0)))
                    Continue For
                End If
                Dim field As New FormField(Me, FormFields.wdFieldFormDropDown)
                For Each entry In parts.Skip(1)
                    field.DropDown.ListEntries.Add(entry)
                Next
                field.DropDown.Value = CInt(parts(0))
                InsertInline(Text.Length, field)
            Next
            Text.Append(saved, at, saved.Length - at)
        End Sub

        Public Sub Close()
            ' The document leaves the list unsaved and no question is asked. Word's Close by
            ' default asks whether to save changes to a changed document.
            app.Documents.Items.Remove(Me)
        End Sub

        ''' <summary>Prints the text on the application's active printer, a drop-down showing its chosen entry.</summary>
        Public Sub PrintOut(Optional ByVal Copies As Integer = 1)
            ' Pictures print as nothing, and all text prints in one font without bold. Word prints
            ' the document as laid out, pictures and character formatting included.
            Dim shown As New System.Text.StringBuilder
            Dim n = 0
            For Each c As Char In Text.ToString()
                If c = Mark Then
                    Dim field = TryCast(Inlines(n), FormField)
                    If field IsNot Nothing AndAlso field.DropDown.Value > 0 Then shown.Append(field.DropDown.ListEntries(field.DropDown.Value).Name)
                    n += 1
                Else
                    shown.Append(If(c = vbCr, vbLf, c))
                End If
            Next
            Dim rest = shown.ToString()
            Using pd As New System.Drawing.Printing.PrintDocument, font As New Font("Arial", 11)
                pd.DocumentName = System.IO.Path.GetFileName(FullName)
                pd.PrinterSettings.PrinterName = app.ActivePrinter
                pd.PrinterSettings.Copies = CShort(Copies)
                AddHandler pd.PrintPage,
                    Sub(sender, e)
                        ' Points, as the page bounds (1/100 inch) scaled.
                        e.Graphics.PageUnit = GraphicsUnit.Point
                        Dim area As New RectangleF(e.MarginBounds.Left * 0.72F, e.MarginBounds.Top * 0.72F, e.MarginBounds.Width * 0.72F, e.MarginBounds.Height * 0.72F)
                        Dim chars, lines As Integer
                        e.Graphics.MeasureString(rest, font, area.Size, StringFormat.GenericTypographic, chars, lines)
                        e.Graphics.DrawString(rest.Substring(0, chars), font, Brushes.Black, area, StringFormat.GenericTypographic)
                        rest = rest.Substring(chars)
                        e.HasMorePages = rest.Length > 0
                    End Sub
                pd.Print()
            End Using
        End Sub
    End Class

    Public Class Range
        Private ReadOnly doc As Document
        Public ReadOnly Property Start As Integer
        Public ReadOnly Property [End] As Integer

        Friend Sub New(ByVal doc As Document, ByVal start As Integer, ByVal [end] As Integer)
            Me.doc = doc
            Me.Start = start
            Me.End = [end]
        End Sub

        Public Sub [Select]()
            doc.Selection.SetRange(doc, Start, [End])
        End Sub

        Public ReadOnly Property FormFields As FormFields
            Get
                Return New FormFields(doc, Start, [End])
            End Get
        End Property
    End Class

    Public Class FormFields
        Implements IEnumerable
        Public Const wdFieldFormDropDown As Integer = 83
        Private ReadOnly doc As Document
        Private ReadOnly start, [end] As Integer

        Friend Sub New(ByVal doc As Document, ByVal start As Integer, ByVal [end] As Integer)
            Me.doc = doc
            Me.start = start
            Me.end = [end]
        End Sub

        Private Function Items() As List(Of FormField)
            Return doc.InlinesIn(start, [end]).OfType(Of FormField)().ToList()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Items().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As FormField
            Get
                Return Items()(index - 1)
            End Get
        End Property

        ''' <summary>A new form field at the range's start (only drop-downs are made).</summary>
        Public Function Add(ByVal Range As Range, ByVal Type As Integer) As FormField
            If Type <> wdFieldFormDropDown Then Throw New NotSupportedException("Only drop-down form fields are made here.")
            Dim field As New FormField(doc, Type)
            ' The field goes in at the range's start, and any text inside the range stays. Word
            ' replaces a range that is not collapsed with the new field.
            doc.InsertInline(Range.Start, field)
            Return field
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items().GetEnumerator()
        End Function
    End Class

    Public Class FormField
        Private ReadOnly doc As Document
        Public ReadOnly Property Type As Integer
        ''' <summary>
        ''' Enabled is only stored and nothing here reads it. In Word, a field that is not enabled
        ''' cannot be changed by the user in a protected form.
        ''' </summary>
        Public Property Enabled As Boolean = True
        Public ReadOnly Property DropDown As New DropDown

        Friend Sub New(ByVal doc As Document, ByVal type As Integer)
            Me.doc = doc
            Me.Type = type
        End Sub

        Public Sub [Select]()
            Dim at = doc.PositionOf(Me)
            doc.Selection.SetRange(doc, at, at + 1)
        End Sub
    End Class

    Public Class DropDown
        ' The chosen entry, from 1 (0: none).
        Public Property Value As Integer
        Public ReadOnly Property ListEntries As New ListEntries
    End Class

    Public Class ListEntries
        Friend ReadOnly Items As New List(Of ListEntry)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ListEntry
            Get
                Return Items(index - 1)
            End Get
        End Property

        ''' <summary>
        ''' Entries are always appended, and there is no limit on their number. Word's Add also
        ''' takes an optional Index for where the entry goes, and Word allows at most 25 entries in
        ''' a drop-down.
        ''' </summary>
        Public Function Add(ByVal Name As String) As ListEntry
            Dim entry As New ListEntry With {.Name = Name}
            Items.Add(entry)
            Return entry
        End Function
    End Class

    Public Class ListEntry
        Public Property Name As String
    End Class

    Public Class InlineShapes
        Private ReadOnly doc As Document

        Friend Sub New(ByVal doc As Document)
            Me.doc = doc
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return doc.Inlines.OfType(Of InlineShape)().Count()
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As InlineShape
            Get
                Return doc.Inlines.OfType(Of InlineShape)().ElementAt(index - 1)
            End Get
        End Property

        ''' <summary>The picture at the selection's start.</summary>
        Public Function AddPicture(ByVal FileName As String) As InlineShape
            ' Only the file's name is kept and saved, so the picture depends on that file. Word
            ' embeds the picture in the document unless it is linked, and it also takes
            ' LinkToFile, SaveWithDocument and Range arguments, which are not accepted here.
            Dim shape As New InlineShape(doc, FileName)
            doc.InsertInline(doc.Selection.Start, shape)
            Return shape
        End Function
    End Class

    Public Class InlineShape
        Private ReadOnly doc As Document
        Public ReadOnly Property FileName As String

        Friend Sub New(ByVal doc As Document, ByVal fileName As String)
            Me.doc = doc
            Me.FileName = fileName
        End Sub

        Public Sub [Select]()
            Dim at = doc.PositionOf(Me)
            doc.Selection.SetRange(doc, at, at + 1)
            doc.Selection.ShapeRange = New ShapeRange(FileName)
        End Sub

        ' The picture stays in the text: the position set on its ShapeRange is not kept.
        Public Sub ConvertToShape()
        End Sub
    End Class

    Public Class ShapeRange
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single

        Friend Sub New(ByVal fileName As String)
            Using img = Image.FromFile(fileName)
                Width = img.Width * 72.0F / img.HorizontalResolution
            End Using
        End Sub
    End Class

    Public Class Selection
        Private ReadOnly app As Application
        Private doc As Document
        Public ReadOnly Property Start As Integer
        Public ReadOnly Property [End] As Integer
        Public ReadOnly Property Font As New FontFormat
        Public Property ShapeRange As ShapeRange

        Friend Sub New(ByVal app As Application)
            Me.app = app
        End Sub

        Friend Sub SetRange(ByVal doc As Document, ByVal start As Integer, ByVal [end] As Integer)
            Me.doc = doc
            _Start = start
            _End = [end]
        End Sub

        ''' <summary>Replaces the selection with the text; the insertion point follows it.</summary>
        Public Sub TypeText(ByVal Text As String)
            If [End] > Start Then Delete()
            doc.Insert(Start, Text)
            SetRange(doc, Start + Text.Length, Start + Text.Length)
        End Sub

        ''' <summary>Turns bold on or off for what is typed next.</summary>
        Public Sub BoldRun()
            ' Only this flag flips, and text typed afterwards carries no bold in the saved file or
            ' in print. Word's BoldRun makes the selection, or what is typed next, bold or not
            ' bold.
            Font.Bold = Not Font.Bold
        End Sub

        ''' <summary>Deletes the selection, or with none the character after the insertion point.</summary>
        Public Sub Delete()
            If [End] > Start Then
                doc.Remove(Start, [End])
            ElseIf Start < doc.Text.Length Then
                doc.Remove(Start, Start + 1)
            End If
            SetRange(doc, Start, Start)
        End Sub
    End Class

    ' The selection's character format: only bold.
    Public Class FontFormat
        Public Property Bold As Boolean
    End Class

End Namespace
