' Collects the transaction summary options in a dialog and writes them into the caller's params
' object when OK is pressed. The constructor and the Shown and Resize handlers all call
' KeepActionButtonsVisible, which fits the form inside its screen's working area and pins OK and
' Cancel to the bottom-right corner. The caller assigns params before ShowDialog, and RptParams is
' a class, so LoadParams fills the caller's own instance and the report reads the choices after
' the dialog closes.
Imports Telerik.Reporting
Public Class FrRptTransactionSummary
  Inherits bsFormRf

  ''' <summary>
  ''' Replaced by the caller before the dialog is shown; this instance only covers a form opened
  ''' without that assignment.
  ''' </summary>
  Public params As New RptTransactionSummary.RptParams

#Region " Windows Form Designer generated code "

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call

    FormNew()

  End Sub

#End Region

#Region " - Form management - "

  Private Sub FormNew()
    KeepActionButtonsVisible()
  End Sub

  Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    KeepActionButtonsVisible()
  End Sub

  Private Sub Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    KeepActionButtonsVisible()
  End Sub

  Private Sub KeepActionButtonsVisible()
    ' Skips the layout while either button is not yet assigned.
    If BtOK Is Nothing OrElse BtCancel Is Nothing Then Exit Sub

    Dim wa = Screen.FromControl(Me).WorkingArea
    ' Leaves a 20 pixel margin on each side, so a working area 1040 high gives a limit of 1000,
    ' while a very small screen still allows at least 260 by 320; AutoScroll keeps clipped
    ' controls reachable.
    Dim maxHeight = Math.Max(260, wa.Height - 40)
    Dim maxWidth = Math.Max(320, wa.Width - 40)
    If Me.Height > maxHeight Then
      Me.Height = maxHeight
      Me.AutoScroll = True
    End If
    If Me.Width > maxWidth Then
      Me.Width = maxWidth
      Me.AutoScroll = True
    End If
    ' After shrinking, the form is moved back inside the working area, with the top-left edge
    ' taking priority when it still cannot fit.
    If Me.Bottom > wa.Bottom Then Me.Top = Math.Max(wa.Top, wa.Bottom - Me.Height)
    If Me.Right > wa.Right Then Me.Left = Math.Max(wa.Left, wa.Right - Me.Width)
    If Me.Top < wa.Top Then Me.Top = wa.Top
    If Me.Left < wa.Left Then Me.Left = wa.Left

    ' Cancel sits 8 pixels in from the right and bottom of the client area and OK 8 pixels to its
    ' left; Math.Max stops either going past the left or top edge on a tiny form.
    BtCancel.Left = Math.Max(0, Me.ClientSize.Width - BtCancel.Width - 8)
    BtCancel.Top = Math.Max(0, Me.ClientSize.Height - BtCancel.Height - 8)

    BtOK.Left = Math.Max(0, BtCancel.Left - BtOK.Width - 8)
    BtOK.Top = BtCancel.Top
  End Sub

  Private Function LoadParams() As Boolean

    Dim Result As Boolean

    ' Select Case True takes the first checked radio button in this order; if none is checked it
    ' falls back to Insurances, not to the Providers default of RptParams.
    Select Case True
      Case RbInsurance.Checked
        params.ReportSelectBy = Reports.ReportSelectBy.Insurances
      Case RbProvider.Checked : params.ReportSelectBy = Reports.ReportSelectBy.Providers
      Case RbSpecialty.Checked : params.ReportSelectBy = Reports.ReportSelectBy.Specialty
      Case RbPatientType.Checked
        params.ReportSelectBy = Reports.ReportSelectBy.PatientType
      Case Else : params.ReportSelectBy = Reports.ReportSelectBy.Insurances
    End Select
    params.ReportFrom = TxFrom.Value
    params.ReportTo = TxTo.Value
    Return Result

  End Function

#End Region

#Region " - Buttons - "

  Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
    ' The options are stored before DialogResult is set, so they are already in place when GetData
    ' sees OK.
    LoadParams()
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

#End Region

End Class
