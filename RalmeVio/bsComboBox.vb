Imports System.ComponentModel

''' <summary>
''' A plain combo box with fixed items from the designer, which marks itself like bsCombo and
''' bsTextbox: with IsMandatory or IsGreenEmptyAlways on, an empty text shows the mandatory color.
''' </summary>
<DesignerCategory("code")>
Public Class bsComboBox
    Inherits ComboBox

    Private _IsMandatory As Boolean = False
    Private _IsGreenEmptyAlways As Boolean = False
    Private BackColorNoMandatory As Color

    Public Property IsMandatory() As Boolean
        Get
            Return _IsMandatory
        End Get
        Set(value As Boolean)
            If value AndAlso Not _IsMandatory AndAlso Not _IsGreenEmptyAlways Then
                BackColorNoMandatory = BackColor
            End If
            _IsMandatory = value
            RefreshBackColor()
        End Set
    End Property

    Public Property IsGreenEmptyAlways() As Boolean
        Get
            Return _IsGreenEmptyAlways
        End Get
        Set(value As Boolean)
            If value AndAlso Not _IsMandatory And Not _IsGreenEmptyAlways Then
                BackColorNoMandatory = BackColor
            End If
            _IsGreenEmptyAlways = value
            RefreshBackColor()
        End Set
    End Property

    ''' <summary>
    ''' Whitespace-only text counts as empty.
    ''' </summary>
    Public Sub RefreshBackColor()
        If (IsMandatory Or IsGreenEmptyAlways) AndAlso Text.Trim() = "" Then
            BackColor = Main.ColorMandatoriField
        Else
            BackColor = BackColorNoMandatory
        End If
    End Sub

    ''' <summary>
    ''' Picking an item or typing changes the text, so the mark follows it. Mono raises no
    ''' TextChanged for a pick in a DropDownList, hence SelectedIndexChanged too.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        If IsMandatory Or IsGreenEmptyAlways Then RefreshBackColor()
    End Sub

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        If IsMandatory Or IsGreenEmptyAlways Then RefreshBackColor()
    End Sub

    ''' <summary>
    ''' Like Windows, a list drawn normally keeps the row height of its font; Mono would keep the
    ''' designer's smaller value and draw no text in the rows.
    ''' </summary>
    Public Shadows Property ItemHeight() As Integer
        Get
            Return MyBase.ItemHeight
        End Get
        Set(value As Integer)
            If DrawMode <> DrawMode.Normal Then MyBase.ItemHeight = value
        End Set
    End Property
End Class
