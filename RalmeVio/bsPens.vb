''' <summary>
''' Holds one shared set of GDI+ pens and a brush that paint code can draw with. Colors and widths
''' come from the field initializers, and the constructor then sets dash style and round caps on
''' some pens, so the set is complete only once New has run. Dispose releases every pen and the
''' brush and sets each field to Nothing, so nothing may draw with them afterwards. Because this
''' object disposes them, code that borrows a pen should not dispose it itself.
''' </summary>
Public Class bsPens
    Implements IDisposable

    ''' <summary>
    ''' PnSystemColorsControl and PnDataGridTableStyleGridLineColor are separate pens of the same
    ''' color, so one can be changed or disposed without touching the other.
    ''' </summary>
    Public PnSystemColorsControl As New Pen(SystemColors.Control)
    Public PnDataGridTableStyleGridLineColor As New Pen(SystemColors.Control)
    Public PnDataGridTableStyleSelectionBackColor As New Pen(SystemColors.ActiveCaption)
    Public PnControlLightLight As New Pen(SystemColors.ControlLightLight)
    Public PnControlDark As New Pen(SystemColors.ControlDark)
    Public PnBorderHighlightPressedColor As New Pen(SystemColors.ControlLightLight)
    Public PnBorderHighlightColor As New Pen(SystemColors.ControlLightLight)
    Public PnShadowColor As New Pen(SystemColors.ControlDark)
    Public PnHighlightColor As New Pen(SystemColors.ControlLightLight)
    ''' <summary>
    ''' PnFrPreviewRules2 is turned into a dotted line in New, and PnFrPreviewRules stays solid.
    ''' </summary>
    Public PnFrPreviewRules As New Pen(Color.Blue, 1)
    Public PnFrPreviewRules2 As New Pen(Color.LightBlue, 1)

    Public PnAqua As New Pen(Color.Aqua)
    Public PnRed As New Pen(Color.Red)
    Public PnBlue As New Pen(Color.Blue)
    Public PnBlack As New Pen(Color.Black)
    ''' <summary>
    ''' The 3- and 5-wide black and gray pens get round start and end caps in New, so thick line
    ''' ends look rounded, while the thin pens keep the default flat ends.
    ''' </summary>
    Public PnBlack3 As New Pen(Color.Black, 3)
    Public PnBlack5 As New Pen(Color.Black, 5)
    Public PnWhite As New Pen(Color.White)
    Public PnGray As New Pen(Color.Gray)
    Public PnGray3 As New Pen(Color.Gray, 3)
    Public PnGray5 As New Pen(Color.Gray, 5)
    Public PnLightGray As New Pen(Color.LightGray)
    ''' <summary>
    ''' These are fixed RGB values rather than system colors, so these borders do not follow the
    ''' Windows color scheme.
    ''' </summary>
    Public PnControlBorder As New Pen(Color.FromArgb(127, 157, 185), 1)
    Public PnControlBorderDisabled As New Pen(Color.FromArgb(201, 199, 186), 1)

    Public PnScrollBar As New Pen(SystemColors.ScrollBar)

    ''' <summary>
    ''' Alpha 255 makes these pens fully opaque, the same as the three-argument form, and PnBlack2
    ''' is plain black at width 2.
    ''' </summary>
    Public PnChLine1 As New Pen(Color.FromArgb(255, 172, 168, 153), 1)
    Public PnChLine2 As New Pen(Color.FromArgb(255, 113, 111, 100), 1)
    Public PnChLine3 As New Pen(Color.FromArgb(255, 241, 239, 226), 1)
    Public PnChLine4 As New Pen(Color.White)
    Public PnBlack2 As New Pen(Color.FromArgb(255, 0, 0, 0), 2)

    ''' <summary>
    ''' Same RGB as PnChLine1, but it is declared as Brush and is the only member that Dispose
    ''' checks for Nothing.
    ''' </summary>
    Public BrButtonDisabledText As Brush = New SolidBrush(Color.FromArgb(255, 172, 168, 153)) '#FFACA899



    ''' <summary>
    ''' The field initializers have already created every pen when this runs, so it only adjusts
    ''' styles on existing pens.
    ''' </summary>
    Public Sub New()

        Me.PnFrPreviewRules2.DashStyle = Drawing2D.DashStyle.Dot

        Me.PnGray3.StartCap = Drawing2D.LineCap.Round
        Me.PnGray3.EndCap = Drawing2D.LineCap.Round

        Me.PnGray5.StartCap = Drawing2D.LineCap.Round
        Me.PnGray5.EndCap = Drawing2D.LineCap.Round


        Me.PnBlack3.StartCap = Drawing2D.LineCap.Round
        Me.PnBlack3.EndCap = Drawing2D.LineCap.Round

        Me.PnBlack5.StartCap = Drawing2D.LineCap.Round
        Me.PnBlack5.EndCap = Drawing2D.LineCap.Round
    End Sub

#Region "IDisposable Support"

    ''' <summary>
    ''' Calls the overridable overload with True so that a subclass can add its own cleanup by
    ''' overriding it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' With disposing False nothing is released, and because the pens are not checked for Nothing,
    ''' this must run only once per instance.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposing Then
            PnSystemColorsControl.Dispose()
            PnSystemColorsControl = Nothing

            PnDataGridTableStyleGridLineColor.Dispose()
            PnDataGridTableStyleGridLineColor = Nothing

            PnDataGridTableStyleSelectionBackColor.Dispose()
            PnDataGridTableStyleSelectionBackColor = Nothing

            PnControlLightLight.Dispose()
            PnControlLightLight = Nothing

            PnControlDark.Dispose()
            PnControlDark = Nothing

            PnBorderHighlightPressedColor.Dispose()
            PnBorderHighlightPressedColor = Nothing

            PnBorderHighlightColor.Dispose()
            PnBorderHighlightColor = Nothing

            PnShadowColor.Dispose()
            PnShadowColor = Nothing

            PnHighlightColor.Dispose()
            PnHighlightColor = Nothing

            PnFrPreviewRules.Dispose()
            PnFrPreviewRules = Nothing

            PnFrPreviewRules2.Dispose()
            PnFrPreviewRules2 = Nothing

            PnAqua.Dispose()
            PnAqua = Nothing

            PnRed.Dispose()
            PnRed = Nothing

            PnBlue.Dispose()
            PnBlue = Nothing

            PnBlack.Dispose()
            PnBlack = Nothing

            PnBlack3.Dispose()
            PnBlack3 = Nothing

            PnBlack5.Dispose()
            PnBlack5 = Nothing

            PnWhite.Dispose()
            PnWhite = Nothing

            PnGray.Dispose()
            PnGray = Nothing

            PnGray3.Dispose()
            PnGray3 = Nothing

            PnGray5.Dispose()
            PnGray5 = Nothing

            PnLightGray.Dispose()
            PnLightGray = Nothing

            PnControlBorder.Dispose()
            PnControlBorder = Nothing

            PnControlBorderDisabled.Dispose()
            PnControlBorderDisabled = Nothing

            PnScrollBar.Dispose()
            PnScrollBar = Nothing

            PnChLine1.Dispose()
            PnChLine1 = Nothing

            PnChLine2.Dispose()
            PnChLine2 = Nothing

            PnChLine3.Dispose()
            PnChLine3 = Nothing

            PnChLine4.Dispose()
            PnChLine4 = Nothing

            PnBlack2.Dispose()
            PnBlack2 = Nothing

            If BrButtonDisabledText IsNot Nothing Then
                BrButtonDisabledText.Dispose()
                BrButtonDisabledText = Nothing
            End If
        End If
    End Sub
#End Region
End Class
