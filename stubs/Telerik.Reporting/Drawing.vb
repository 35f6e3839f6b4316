' Stand-in for the Telerik Reporting engine (Telerik.Reporting.dll), namespace Telerik.Reporting.Drawing:
' measures, positions and styles of report items, with only the members the project's reports use.
' Written from the project's callers; the layout values are kept so the stand-in can place text.

Namespace Telerik.Reporting.Drawing

    ''' <summary>
    ''' Telerik's UnitType has more units, Pixel among them; this stub defines only these four.
    ''' </summary>
    Public Enum UnitType
        Inch
        Cm
        Mm
        Point
    End Enum

    ''' <summary>A length with its unit, as the report designer writes it.</summary>
    Public Structure Unit
        Private ReadOnly mValue As Double
        Private ReadOnly mType As UnitType

        Public Sub New(value As Double, type As UnitType)
            mValue = value
            mType = type
        End Sub

        Public Shared Function Inch(value As Double) As Unit
            Return New Unit(value, UnitType.Inch)
        End Function

        Public Shared Function Cm(value As Double) As Unit
            Return New Unit(value, UnitType.Cm)
        End Function

        Public Shared Function Mm(value As Double) As Unit
            Return New Unit(value, UnitType.Mm)
        End Function

        Public Shared Function Point(value As Double) As Unit
            Return New Unit(value, UnitType.Point)
        End Function

        ''' <summary>The length in inches.</summary>
        Friend ReadOnly Property Inches As Double
            Get
                Select Case mType
                    Case UnitType.Inch : Return mValue
                    Case UnitType.Cm : Return mValue / 2.54
                    Case UnitType.Mm : Return mValue / 25.4
                    Case Else : Return mValue / 72
                End Select
            End Get
        End Property
    End Structure

    Public Structure PointU
        Public X As Unit
        Public Y As Unit
        Public Sub New(x As Unit, y As Unit)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure

    Public Structure SizeU
        Public Width As Unit
        Public Height As Unit
        Public Sub New(width As Unit, height As Unit)
            Me.Width = width
            Me.Height = height
        End Sub
    End Structure

    Public Class MarginsU
        Public Sub New()
        End Sub
        Public Sub New(left As Unit, right As Unit, top As Unit, bottom As Unit)
            Me.Left = left
            Me.Right = right
            Me.Top = top
            Me.Bottom = bottom
        End Sub
        Public Property Top As Unit
        Public Property Bottom As Unit
        Public Property Left As Unit
        Public Property Right As Unit
    End Class

    Public Enum BorderType
        None
        Solid
        Dashed
        [Double]
        Groove
        Inset
        WindowInset
        Outset
    End Enum

    Public Enum HorizontalAlign
        Left
        Center
        Right
    End Enum

    Public Enum VerticalAlign
        Top
        ''' <summary>
        ''' Telerik's VerticalAlign also has Bottom; this stub has only Top and Middle.
        ''' </summary>
        Middle
    End Enum

    Public Class BorderStyle
        Public Property [Default] As BorderType
        Public Property Top As BorderType
        Public Property Bottom As BorderType
        Public Property Left As BorderType
        Public Property Right As BorderType
    End Class

    Public Class BorderWidth
        Public Property [Default] As Unit
    End Class

    Public Class Padding
        Public Property Left As Unit
        Public Property Right As Unit
    End Class

    Public Class Font
        Public Property Name As String = "Arial"
        Public Property Size As Unit = Unit.Point(10)
        Public Property Bold As Boolean
        Public Property Italic As Boolean
    End Class

    Public Class Style
        Private mVisible As Boolean = True
        Private mColor As System.Drawing.Color
        Friend IsVisibleSet As Boolean
        Friend IsColorSet As Boolean

        Public ReadOnly Property BorderStyle As New BorderStyle
        Public ReadOnly Property BorderWidth As New BorderWidth
        Public ReadOnly Property Padding As New Padding
        Public ReadOnly Property Font As New Font
        Public Property BackgroundColor As System.Drawing.Color
        Public Property Color As System.Drawing.Color
            Get
                Return mColor
            End Get
            Set(value As System.Drawing.Color)
                mColor = value
                IsColorSet = True
            End Set
        End Property
        Public Property TextAlign As HorizontalAlign
        Public Property VerticalAlign As VerticalAlign

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                IsVisibleSet = True
            End Set
        End Property
    End Class

    ''' <summary>A style applied to an item when all its filters hold for the current data row.</summary>
    Public Class FormattingRule
        Public ReadOnly Property Filters As New Telerik.Reporting.FilterCollection
        Public ReadOnly Property Style As New Style
    End Class

    Public Interface ISelector
    End Interface

    Public Class TypeSelector
        Implements ISelector
        ''' <summary>
        ''' The type is ignored in this stub, so the selector keeps nothing to match items by,
        ''' unlike Telerik, whose TypeSelector keeps the type and selects items of it.
        ''' </summary>
        Public Sub New(type As Type)
        End Sub
    End Class

    Public Class StyleRule
        Public ReadOnly Property Selectors As New Telerik.Reporting.ItemList(Of ISelector)
        Public ReadOnly Property Style As New Style
    End Class

End Namespace

Namespace Telerik.Reporting.Drawing.Shapes

    Public Enum LineDirection
        EW
    End Enum

    Public Class LineShape
        ''' <summary>
        ''' The direction is ignored in this stub, unlike Telerik, whose LineShape keeps it as its
        ''' Direction.
        ''' </summary>
        Public Sub New(direction As LineDirection)
        End Sub
    End Class

End Namespace
