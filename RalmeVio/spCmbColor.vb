' Owner-drawn drop-down list of colors, in which each item is painted with its own color as the
' background and a text label on top. Items are drawn from the Colors list by index, so the
' combo's items must line up with Colors one for one, and IsLoadedData must be set once both are
' filled. Value maps between a color ID and the selected index in both directions, and the
' selection handler keeps it in step when the user picks an item.
Imports System.ComponentModel

<System.ComponentModel.DesignerCategory("code")>
Public Class spCmbColor
    Inherits ComboBox
    Public Colors As arColors
    Private _Value As Integer
    Public IsLoadedData As Boolean

    ''' <summary>
    ''' Brush for the selected item's label, in the system highlight text color.
    ''' </summary>
    Private BrushSel As Brush = SystemBrushes.HighlightText
    Private BrushBlack As Brush = Brushes.Black

    Public Sub New()
        MyBase.New()
        MyBase.AllowDrop = True

        DropDownWidth = 150

        ' Lets the drop-down take any height instead of snapping to a whole number of items.
        IntegralHeight = False

        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        MyBase.DrawMode = DrawMode.OwnerDrawFixed
        ' Handlers are attached only at run time, matching the removal in Combo_Disposed.
        If IsNotDesign Then
            AddHandler MyBase.DrawItem, AddressOf OnDrawItem
            AddHandler MyBase.SelectedIndexChanged, AddressOf OnSelectedIndexChanged
        End If
        MyBase.Text = ""

    End Sub
    Private Sub OnSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Until data is loaded, selection changes leave Value untouched.
        If Not IsLoadedData Then Exit Sub

        Dim idx, idColor As Integer

        idx = Me.SelectedIndex
        ' An index outside Colors, including -1 for no selection, sets Value to C_ID_INVALID.
        If idx > -1 And idx < Colors.Count Then
            idColor = Colors(idx).Id
        Else
            idColor = C_ID_INVALID
        End If
        _Value = idColor

    End Sub
    Private Sub OnDrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        ' Indexes outside Colors are not painted.
        If e.Index < 0 Or e.Index >= Colors.Count Then Exit Sub

        Dim dr As arColors.drColor
        dr = Colors(e.Index)

        ' Both branches fill the background with the item's own brush; only the text brush
        ' differs, highlight text when selected and black otherwise.
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            e.Graphics.FillRectangle(dr.Brush, e.Bounds)
            e.Graphics.DrawString(dr.Label, FN.FnCombo, BrushSel, e.Bounds.X, e.Bounds.Y)
        Else
            e.Graphics.FillRectangle(dr.Brush, e.Bounds)
            e.Graphics.DrawString(dr.Label, FN.FnCombo, BrushBlack, e.Bounds.X, e.Bounds.Y)
        End If

    End Sub
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Friend Property Value As Integer
        Get
            Return _Value
        End Get
        Set(ByVal idColor As Integer)
            If IsDesign Then Exit Property
            ' Without loaded data any ID is dropped: Value becomes C_ID_EMPTY and the text is
            ' cleared.
            If Not IsLoadedData Then _Value = C_ID_EMPTY : MyBase.Text = "" : Exit Property

            Dim idx As Integer
            Dim isLoc As Boolean = False

            ' Linear search in which the first color with a matching ID wins; with Colors IDs 5
            ' and 9, setting 9 selects index 1.
            For idx = 0 To Colors.Count - 1
                If Colors(idx).Id = idColor Then
                    isLoc = True
                    ' Setting SelectedIndex also raises SelectedIndexChanged, which writes the
                    ' same ID to _Value.
                    Me.SelectedIndex = idx
                    _Value = idColor
                    Exit For
                End If
            Next
            ' An unknown ID sets Value to C_ID_EMPTY but leaves the current selection on screen.
            If Not isLoc Then _Value = C_ID_EMPTY
        End Set
    End Property

    ''' <summary>
    ''' Detaches the handlers under the same design-time check that was used when they were
    ''' attached.
    ''' </summary>
    Private Sub Combo_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        If IsNotDesign Then
            RemoveHandler MyBase.DrawItem, AddressOf OnDrawItem
            RemoveHandler MyBase.SelectedIndexChanged, AddressOf OnSelectedIndexChanged
        End If
    End Sub


End Class
