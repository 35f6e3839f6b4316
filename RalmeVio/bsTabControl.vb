''' <summary>
''' Owner-drawn tabs with a white background. The selected tab is light sky blue and grows by 2
''' pixels on each side.
''' </summary>
<System.ComponentModel.DesignerCategory("code"), System.ComponentModel.Description("bs class TabControl")> _
Public Class bsTabControl
    Inherits System.Windows.Forms.TabControl

#Region " Control Constractor "
    Public Sub New()
        'Make the default draw mode to Owner drawn (fixed)
        DrawMode = Windows.Forms.TabDrawMode.OwnerDrawFixed
    End Sub
#End Region

#Region " Draw handler "
    ''' <summary>
    ''' Runs once per tab. Brushes and the string format are made and disposed in each call, and the transform is reset so
    ''' the next tab starts unrotated.
    ''' </summary>
    Private Sub TabControl_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles Me.DrawItem

        'Get the tab page
        Dim tpage As TabPage = TabPages(e.Index)

        'Get the tabRect and inflate it.  We will use this 
        'to draw the background for the tab
        Dim tabrect As Rectangle = GetTabRect(e.Index)

        'Create brushs that we will use to draw the background
        '   and border of the tab
        Dim tBackBrush As New SolidBrush(Color.White)
        ' Despite its name, this brush paints the tab text.
        Dim tBorderBrush As New SolidBrush(Color.Black)

        'Trying to center the text
        'NOTE: This text centering method does not work under RightToLeft
        Dim sFormat As New StringFormat()
        sFormat.Alignment = StringAlignment.Center
        sFormat.LineAlignment = StringAlignment.Center

        'Show mnemonic character
        sFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show

        If (e.State And DrawItemState.Selected) <> 0 Then
            'If we are selected change the back color and
            '   make the rect a little bigger
            tBackBrush.Color = Color.LightSkyBlue
            tBorderBrush.Color = Color.Black
            ' Example: a 60x20 tab becomes 64x24 and starts 2 pixels further left and up.
            tabrect.Inflate(2, 2)
        End If


        'Create the text and select ALL the rectangle not just the text
        ' If we just select the text it looks jumbled in the corner
        '  You get half a letter in one corner, the other half in the 
        ' other corner.  The rect is so small that it does not display both
        ' halves.  Thus we need to draw the entire rectangle.        
        If (Alignment = TabAlignment.Left Or Alignment = TabAlignment.Right) Then
            ' We need to rotate our rectangle
            Dim degree As Single = 90
            ' Left tabs turn 270 degrees so text reads bottom to top; right tabs turn 90 and read
            ' top to bottom.
            If (Alignment = TabAlignment.Left) Then
                degree = 270
            End If

            ' Centre of the tab, found with integer division. Rotation happens around this point.
            Dim myPoint As New PointF( _
                    (tabrect.Left + (tabrect.Width \ 2)), _
                    (tabrect.Top + (tabrect.Height \ 2)))
            e.Graphics.TranslateTransform(myPoint.X, _
                                     myPoint.Y)
            e.Graphics.RotateTransform(degree)
            ' After moving to the centre and rotating, the rectangle is rebuilt around the origin
            ' with width and height swapped. Example: a 20x80 tab becomes (-40,-10,80,20).
            tabrect = New Rectangle(-tabrect.Height \ 2, _
                                    -tabrect.Width \ 2, _
                                    tabrect.Height, _
                                    tabrect.Width)
        End If

        e.Graphics.FillRectangle(tBackBrush, tabrect)
        e.Graphics.DrawString(tpage.Text, e.Font, tBorderBrush, _
                                    tabrect, sFormat)

        ' Removes the rotation so it does not carry into later drawing on the same Graphics.
        e.Graphics.ResetTransform()

        tBackBrush.Dispose()
        tBorderBrush.Dispose()
        sFormat.Dispose()

    End Sub
#End Region

End Class
