' Stand-in for the Telerik Reporting engine (Telerik.Reporting.dll), namespace Telerik.Reporting:
' the report items (sections, text boxes, panels, tables, shapes, subreports), groups, filters,
' parameters and report sources, with only the members the project's reports use. Written from the
' project's callers. Processing (data binding, expressions, output) is in Processing.vb.
Imports System.Collections.ObjectModel
Imports Telerik.Reporting.Drawing

Namespace Telerik.Reporting

    ''' <summary>A list the designer code fills with Add and AddRange.</summary>
    Public Class ItemList(Of T)
        Inherits Collection(Of T)
        Public Sub AddRange(items As IEnumerable(Of T))
            For Each it As T In items
                Add(it)
            Next
        End Sub
    End Class

    <Flags>
    Public Enum AnchoringStyles
        None = 0
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
    End Enum

    Public Enum PageBreak
        None
        After
    End Enum

    Public Enum GroupKeepTogether
        None
        All
    End Enum

    Public Class ReportItemBase
        Public Property Name As String = ""
        Public Property Visible As Boolean = True
        Public ReadOnly Property Style As New Style
        Public ReadOnly Property Items As New ItemList(Of ReportItemBase)

        ''' <summary>Raised for each data row the item is processed for; sender is the Processing item.</summary>
        Public Event ItemDataBinding As EventHandler

        Friend Sub RaiseItemDataBinding(processingItem As Processing.ReportItemBase)
            RaiseEvent ItemDataBinding(processingItem, EventArgs.Empty)
        End Sub
    End Class

    Public Class ReportItem
        Inherits ReportItemBase
        Public Property Location As PointU
        ''' <summary>
        ''' Size and Anchoring are never read by this stub's layout, which places items by Location
        ''' alone and sizes nothing, unlike Telerik Reporting, which renders each item at its size
        ''' and anchors it within its container.
        ''' </summary>
        Public Property Size As SizeU
        Public Property Anchoring As AnchoringStyles
        Public Property StyleName As String = ""
        Public ReadOnly Property ConditionalFormatting As New ItemList(Of FormattingRule)
    End Class

    Public Class TextItemBase
        Inherits ReportItem
        ''' <summary>Literal text, or an expression when it starts with "=".</summary>
        Public Property Value As String = ""
        Public Property Format As String = ""
        Public Property CanGrow As Boolean = True
        Public Property CanShrink As Boolean
        Public Property Multiline As Boolean
    End Class

    Public Class TextBox
        Inherits TextItemBase
        Public Property TextWrap As Boolean = True
    End Class

    Public Class HtmlTextBox
        Inherits TextItemBase
    End Class

    Public Class Panel
        Inherits ReportItem
    End Class

    Public Class Shape
        Inherits ReportItem
        Public Property ShapeType As Object
    End Class

    Public Class SubReport
        Inherits ReportItem
        Public Property ReportSource As ReportSource
    End Class

    Public Class TableBodyColumn
        Public Property Width As Unit
        Public Sub New(width As Unit)
            Me.Width = width
        End Sub
    End Class

    Public Class TableBodyRow
        Public Property Height As Unit
        Public Sub New(height As Unit)
            Me.Height = height
        End Sub
    End Class

    Public Class TableBody
        Public ReadOnly Property Columns As New ItemList(Of TableBodyColumn)
        Public ReadOnly Property Rows As New ItemList(Of TableBodyRow)
        Friend ReadOnly Cells As New Dictionary(Of Point, ReportItem)
        Public Sub SetCellContent(rowIndex As Integer, columnIndex As Integer, item As ReportItem)
            Cells(New Point(columnIndex, rowIndex)) = item
        End Sub
    End Class

    Public Class TableGroup
        Public Property Name As String = ""
        Public ReadOnly Property Groupings As New ItemList(Of Grouping)
    End Class

    ''' <summary>A table; its cells show the current data row of the section around it.</summary>
    Public Class Table
        Inherits ReportItem
        Public ReadOnly Property Body As New TableBody
        ''' <summary>
        ''' ColumnGroups and RowGroups are kept but never read in this stub, so no table row or
        ''' column repeats, unlike Telerik Reporting.
        ''' </summary>
        Public ReadOnly Property ColumnGroups As New ItemList(Of TableGroup)
        Public ReadOnly Property RowGroups As New ItemList(Of TableGroup)
    End Class

    Public Class ReportSectionBase
        Inherits ReportItemBase
        Public Property Height As Unit
    End Class

    Public Class DetailSection
        Inherits ReportSectionBase
    End Class

    Public Class PageHeaderSection
        Inherits ReportSectionBase
    End Class

    Public Class PageFooterSection
        Inherits ReportSectionBase
    End Class

    Public Class ReportHeaderSection
        Inherits ReportSectionBase
    End Class

    Public Class ReportFooterSection
        Inherits ReportSectionBase
    End Class

    Public Class GroupHeaderSection
        Inherits ReportSectionBase
        Public Property PrintOnEveryPage As Boolean
    End Class

    Public Class GroupFooterSection
        Inherits ReportSectionBase
        ''' <summary>
        ''' This stub lays out no pages, so PageBreak and PrintAtBottom here, like PrintOnEveryPage
        ''' and GroupKeepTogether, change no output, unlike Telerik Reporting, which applies them
        ''' when it paginates.
        ''' </summary>
        Public Property PageBreak As PageBreak
        Public Property PrintAtBottom As Boolean
    End Class

    ''' <summary>A grouping key: a field name or an expression starting with "=".</summary>
    Public Class Grouping
        Friend ReadOnly Expression As String
        Public Sub New(expression As String)
            Me.Expression = expression
        End Sub
    End Class

    Public Class Group
        Public Property Name As String = ""
        Public Property GroupHeader As GroupHeaderSection
        Public Property GroupFooter As GroupFooterSection
        Public Property GroupKeepTogether As GroupKeepTogether
        Public ReadOnly Property Groupings As New ItemList(Of Grouping)
    End Class

    Public Enum FilterOperator
        Equal
    End Enum

    ''' <summary>A condition: Expression compared with Value (either may be "=expression").</summary>
    Public Class Filter
        Friend ReadOnly Expression As String
        Friend ReadOnly Value As String
        ''' <summary>
        ''' The operator argument is dropped in this stub and every filter is tested for equality,
        ''' unlike Telerik Reporting, which applies the given FilterOperator.
        ''' </summary>
        Public Sub New(expression As String, op As FilterOperator, value As String)
            Me.Expression = expression
            Me.Value = value
        End Sub
    End Class

    Public Class FilterCollection
        Inherits ItemList(Of Filter)
    End Class

    Public Enum ReportParameterType
        DateTime
        Float
    End Enum

    Public Class ReportParameter
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property Type As ReportParameterType
        Public Property Value As Object
    End Class

    Public Class ReportParameterCollection
        Inherits ItemList(Of ReportParameter)
        Default Public Overloads ReadOnly Property Item(name As String) As ReportParameter
            Get
                For Each p As ReportParameter In Me
                    If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Throw New ArgumentException("No report parameter named " & name)
            End Get
        End Property
    End Class

    Public MustInherit Class ReportSource
    End Class

    ''' <summary>A report source that hands over a report object as it is.</summary>
    Public Class InstanceReportSource
        Inherits ReportSource
        Public Property ReportDocument As Report
    End Class

    Public Class PageSettings
        Public Property Landscape As Boolean
        Public Property PaperKind As System.Drawing.Printing.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Public Property Margins As New MarginsU
    End Class

End Namespace
