''' <summary>
''' Builds a two-column list of ICD code choices at runtime, with Panel1 for the first column and
''' Panel2 for the second. Each Add method places its controls at that column's running vertical
''' offset and then moves the offset down by the control's height plus two, so lines stack in call
''' order and can't be moved later. Only first-column radio buttons raise RadioButtonClickedEvent,
''' on every check change; IsSelectedBlock reflects whether the button is now checked only while the
''' event is raised and is reset to False afterwards. Reset unchecks radio buttons and check boxes
''' in both panels, and GetPanelCodes returns the texts of the checked radio buttons, first column
''' first.
''' </summary>
Public Class UcICD10Block
    Dim nY1 As Integer = 0
    Dim nX1 As Integer = 10

    Dim nY2 As Integer = 10
    Dim nX2 As Integer = 40
    Public IsSelectedBlock As Boolean = False
    Public ScenarioId As Integer = 0

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Sub AddLabel1(ByVal s As String, Optional ByVal IsHeader As Boolean = False)
        Dim lb As New Label

        lb.Location = New Point(nX1, nY1)
        lb.Text = s
        lb.TextAlign = ContentAlignment.MiddleLeft
        lb.Width = Panel1.Width - 20

        If IsHeader Then
            lb.BackColor = Color.LightBlue
            lb.Font = New Font("Ariel", 12.0!, FontStyle.Bold Or FontStyle.Underline)

        Else
            lb.Font = New Font("Ariel", 11.0!, FontStyle.Bold)
        End If

        Panel1.Controls.Add(lb)
        nY1 += lb.Height + 2

    End Sub

    Sub AddLabel2(ByVal s As String, Optional ByVal IsHeader As Boolean = False)
        Dim lb As New Label

        lb.Location = New Point(nX2, nY2)
        lb.Text = s
        lb.TextAlign = ContentAlignment.MiddleLeft
        lb.Width = Panel2.Width - 20

        If IsHeader Then
            lb.BackColor = Color.LightBlue
            lb.Font = New Font("Ariel", 12.0!, FontStyle.Bold Or FontStyle.Underline)

        Else
            lb.Font = New Font("Ariel", 11.0!, FontStyle.Bold)
        End If

        Panel2.Controls.Add(lb)
        nY2 += lb.Height + 2

    End Sub

    Sub AddRadioButtonLine(ByVal sCode As String, ByVal sName As String, Optional ByVal bIsSelected As Boolean = False)
        ' ONE  Column
        Dim rb As New RadioButton

        rb.Text = sCode
        rb.Location = New Point(nX1, nY1)
        rb.Font = New Font("Ariel", 10.0!, FontStyle.Bold)
        rb.AutoSize = False
        rb.Width = 90
        rb.ForeColor = Color.Blue
        rb.TextAlign = ContentAlignment.MiddleLeft
        If bIsSelected Then
            rb.Checked = True
        End If

        AddHandler rb.CheckedChanged, AddressOf SelectionMadeEvent
        Panel1.Controls.Add(rb)

        Dim lb As New Label

        lb.AutoSize = False
        lb.AutoEllipsis = True
        lb.Text = sName
        lb.Location = New Point(rb.Width + 10, nY1)
        lb.TextAlign = ContentAlignment.MiddleLeft
        lb.Width = 450
        lb.Font = New Font("Ariel", 10.0!, FontStyle.Bold)
        Panel1.Controls.Add(lb)

        nY1 += rb.Height + 2

    End Sub

    Private Sub SelectionMadeEvent(sender As Object, e As EventArgs)


        If CType(sender, RadioButton).Checked Then
            IsSelectedBlock = True
        Else
            IsSelectedBlock = False
        End If

        RaiseEvent RadioButtonClickedEvent()
        IsSelectedBlock = False
    End Sub
    Sub AddCheckBoxLine()
        ' ONE  Column to future purposes
        Dim cb As New CheckBox

        cb.Text = "CB"

        cb.Location = New Point(nX1, nY1)

        Panel1.Controls.Add(cb)

        Dim lb As New Label

        lb.AutoSize = False
        lb.AutoEllipsis = True
        lb.Text = "Some Text"
        lb.Location = New Point(cb.Width, nY1)
        lb.TextAlign = ContentAlignment.MiddleLeft

        Panel1.Controls.Add(lb)

        nY1 += cb.Height + 2

    End Sub
    Sub AddCheckBoxLine2()
        ' SECOND  Column
        Dim cb As New CheckBox

        cb.Text = "CB"

        cb.Location = New Point(nX2, nY2)

        Panel2.Controls.Add(cb)

        Dim lb As New Label

        lb.AutoSize = False
        lb.AutoEllipsis = True
        lb.Text = "Some Text"
        lb.Location = New Point(cb.Width + nX2, nY2)
        lb.TextAlign = ContentAlignment.MiddleLeft

        Panel2.Controls.Add(lb)

        nY2 += cb.Height + 2

    End Sub

    Sub AddRadioButtonLine2(ByVal sCode As String, ByVal sName As String, Optional ByVal bIsSelected As Boolean = False)
        ' SECOND  Column
        Dim rb As New RadioButton

        rb.Text = sCode
        rb.Location = New Point(nX2, nY2)
        rb.Font = New Font("Ariel", 10.0!, FontStyle.Bold)
        rb.AutoSize = False
        rb.Width = 90
        rb.ForeColor = Color.Purple
        rb.TextAlign = ContentAlignment.MiddleLeft
        If bIsSelected Then
            rb.Checked = True
        End If

        Panel2.Controls.Add(rb)

        Dim lb As New Label

        lb.AutoSize = False
        lb.AutoEllipsis = True
        lb.Text = sName
        lb.Location = New Point(rb.Width + nX2, nY2)
        lb.TextAlign = ContentAlignment.MiddleLeft
        lb.Width = 430
        lb.Font = New Font("Ariel", 10.0!)
        Panel2.Controls.Add(lb)

        nY2 += rb.Height + 2

    End Sub

    Public Sub Reset()

        For Each el As Control In Panel1.Controls

            If TypeOf el Is RadioButton Then
                CType(el, RadioButton).Checked = False
            End If

            If TypeOf el Is CheckBox Then
                CType(el, CheckBox).Checked = False
            End If

        Next

        For Each el As Control In Panel2.Controls

            If TypeOf el Is RadioButton Then
                CType(el, RadioButton).Checked = False
            End If

            If TypeOf el Is CheckBox Then
                CType(el, CheckBox).Checked = False
            End If

        Next

    End Sub

    Public Function GetPanelCodes() As ArrayList
        Dim ar As New ArrayList
        ' ONE  Column
        For Each el As Control In Panel1.Controls

            If TypeOf el Is RadioButton Then
                If CType(el, RadioButton).Checked Then
                    ar.Add(CType(el, RadioButton).Text)
                End If

            End If

        Next
        'SECOND COLUMN
        For Each el As Control In Panel2.Controls

            If TypeOf el Is RadioButton Then
                If CType(el, RadioButton).Checked Then
                    ar.Add(CType(el, RadioButton).Text)
                End If

            End If

        Next

        Return ar
    End Function

    Event RadioButtonClickedEvent()

End Class
