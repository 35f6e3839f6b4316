''' <summary>
''' Dialog that collects a month/day range for the birthdays report. The constructor fills TxFrom
''' and TxTo from the RptBirthdays parameters returned by Main.RP. On OK, the form validates both
''' values, writes them in ascending order into those parameters, stores them, runs RptBirthdays and
''' closes. Params is the one parameter object shared by loading, checking and saving.
''' </summary>
Public Class FrBirthdays

    Dim Params As RptBirthdays.RptParams

    Public Sub New()

        InitializeComponent()

        FormNew()

    End Sub

    ''' <summary>
    ''' The wait cursor set here is reset in Form_Shown once the form is visible.
    ''' </summary>
    Private Sub FormNew()

        Me.Cursor = Cursors.WaitCursor

        LoadData()

        Main.WaitDelete()

    End Sub 'FormNew

    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Offsets the start position by Main.GetRandPos on each axis.
        Left = Left + Main.GetRandPos()
        Top = Top + Main.GetRandPos()
    End Sub

    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        TxFrom.Focus()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click

        If Not CheckData() Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ' Parameters are stored through Main.RP before the report runs.
        If Not SaveData() Then Exit Sub

        Dim MyRep As New RptBirthdays(Params)

        MyRep.RunReport()

        Me.Cursor = Cursors.Default

        Main.WaitDelete()

        Close()

    End Sub

    ''' <summary>
    ''' Each box holds month/day split at its first slash. An empty side counts as 0, so a missing
    ''' month fails the 1..12 check while a day of 0 passes the 0..31 check.
    ''' </summary>
    Private Function CheckData() As Boolean

        Dim _Int_FromMonth As Integer
        Dim _Int_ToMonth As Integer
        Dim _Int_FromDay As Integer
        Dim _Int_ToDay As Integer

        Dim _Str_From As String
        Dim _Str_To As String

        _Str_From = TxFrom.Value.Substring(0, TxFrom.Value.IndexOf("/")).Trim
        _Str_To = TxFrom.Value.Substring(TxFrom.Value.IndexOf("/") + 1).Trim
        If _Str_From.Length > 0 Then _Int_FromMonth = Integer.Parse(_Str_From) Else _Int_FromMonth = 0
        If _Str_To.Length > 0 Then _Int_FromDay = Integer.Parse(_Str_To) Else _Int_FromDay = 0

        _Str_From = TxTo.Value.Substring(0, TxTo.Value.IndexOf("/")).Trim
        _Str_To = TxTo.Value.Substring(TxTo.Value.IndexOf("/") + 1).Trim
        If _Str_From.Length > 0 Then _Int_ToMonth = Integer.Parse(_Str_From) Else _Int_ToMonth = 0
        If _Str_To.Length > 0 Then _Int_ToDay = Integer.Parse(_Str_To) Else _Int_ToDay = 0

        If _Int_FromMonth < 1 Or _Int_FromMonth > 12 Or _Int_FromDay < 0 Or _Int_FromDay > 31 Then

            MsgBox("Please enter date from", MsgBoxStyle.OkOnly, "Bithdays report")
            TxFrom.Focus()
            Return False

        ElseIf _Int_ToMonth < 1 Or _Int_ToMonth > 12 Or _Int_ToDay < 0 Or _Int_ToDay > 31 Then

            MsgBox("Please enter date to", MsgBoxStyle.OkOnly, "Bithdays report")
            TxTo.Focus()
            Return False

        Else

            ' Orders the pair by month, then by day, so From never follows To: 12/5 to 3/10 is
            ' stored as 3/10 to 12/5, not as a range across the year end. Params changes only when
            ' both dates pass the checks.
            If _Int_FromMonth > _Int_ToMonth Then

                Params.FromMonth = _Int_ToMonth
                Params.FromDay = _Int_ToDay
                Params.ToMonth = _Int_FromMonth
                Params.ToDay = _Int_FromDay

            ElseIf _Int_FromMonth = _Int_ToMonth Then

                If _Int_FromDay > _Int_ToDay Then

                    Params.FromMonth = _Int_ToMonth
                    Params.FromDay = _Int_ToDay
                    Params.ToMonth = _Int_FromMonth
                    Params.ToDay = _Int_FromDay

                Else

                    Params.FromMonth = _Int_FromMonth
                    Params.FromDay = _Int_FromDay
                    Params.ToMonth = _Int_ToMonth
                    Params.ToDay = _Int_ToDay

                End If

            Else

                Params.FromMonth = _Int_FromMonth
                Params.FromDay = _Int_FromDay
                Params.ToMonth = _Int_ToMonth
                Params.ToDay = _Int_ToDay

            End If

            Return True

        End If

    End Function

    Private Sub LoadData()

        Params = Main.RP.LoadRptBirthdaysParams()

        ' Values are shown as M/D without padding, for example 3/7, which matches the slash split
        ' in CheckData.
        TxFrom.Value = Params.FromMonth.ToString + "/" + Params.FromDay.ToString
        TxFrom.Text = Params.FromMonth.ToString + "/" + Params.FromDay.ToString
        TxTo.Value = Params.ToMonth.ToString + "/" + Params.ToDay.ToString
        TxTo.Text = Params.ToMonth.ToString + "/" + Params.ToDay.ToString

    End Sub 'LoadData

    Private Function SaveData() As Boolean

        Main.RP.SaveRptBirthdaysParams(Params)

        Return True

    End Function

End Class
