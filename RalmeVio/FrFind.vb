' Drives a find dialog with two search boxes that work the same way: pressing Enter or clicking a
' box's button trims its text and, if anything is left, passes it to FI.Find1 or FI.Find2. A False
' result paints that box red, and a True result unchecks ChFindFromTop. The red colour is cleared
' when the box regains focus, when its button is clicked, or when ChFindFromTop changes.
Option Explicit On
Public Class FrFind

   Private ColorNorm As Color
   Private ColorNotFound As Color

   Public Sub New()
      InitializeComponent()
      FormNew()
   End Sub
   Private Sub FormNew()
      ' TxText1's starting background is kept as the normal colour for both boxes.
      ColorNorm = TxText1.BackColor
      ColorNotFound = Color.Red
   End Sub

   Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
      Cursor = Cursors.Default
      TxText1.Focus()
   End Sub

   Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
      FI.SaveFrFindControls()
      Me.Close()
   End Sub

   Private Sub BtFind1_Click(sender As Object, e As EventArgs) Handles BtFind1.Click
      TxText1.BackColor = ColorNorm
      FindClick1()
   End Sub
   Private Sub BtFind2_Click(sender As Object, e As EventArgs) Handles BtFind2.Click
      TxText2.BackColor = ColorNorm
      FindClick2()
   End Sub
   Private Sub ChFindFromTop_CheckedChanged(sender As Object, e As EventArgs) Handles ChFindFromTop.CheckedChanged
      TxText1.BackColor = ColorNorm
      TxText2.BackColor = ColorNorm
   End Sub

   Private Sub TxText1_GotFocus(sender As Object, e As EventArgs) Handles TxText1.GotFocus
      TxText1.BackColor = ColorNorm
   End Sub
   Private Sub TxText2_GotFocus(sender As Object, e As EventArgs) Handles TxText2.GotFocus
      TxText2.BackColor = ColorNorm
   End Sub

   Private Sub TxText1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxText1.KeyDown
      If e.KeyCode = Keys.Enter Then
         e.Handled = True
         Me.FindClick1()
      End If
   End Sub
   Private Sub TxText2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxText2.KeyDown
      If e.KeyCode = Keys.Enter Then
         e.Handled = True
         Me.FindClick2()
      End If
   End Sub


   Public Sub FindClick1()
      Dim Str As String
      Str = TxText1.Text.Trim
      ' Input that is empty or only whitespace is ignored, and the colour is left unchanged.
      If Str = "" Then Return
      If Not FI.Find1(Str) Then
         ' Focus moves to the previous control and then back, so TxText1's GotFocus resets the
         ' colour first; red must be set after this, or it would be cleared.
         SelectNextControl(TxText1, False, True, False, False)
         TxText1.Focus()
         TxText1.BackColor = ColorNotFound
      Else
         ' Unchecking ChFindFromTop also fires its CheckedChanged handler, which resets both
         ' colours.
         ChFindFromTop.Checked = False
      End If
   End Sub
   Public Sub FindClick2()
      Dim Str As String
      Str = TxText2.Text.Trim
      If Str = "" Then Return
      ' Same flow as FindClick1, applied to TxText2 and FI.Find2.
      If Not FI.Find2(Str) Then
         SelectNextControl(TxText2, False, True, False, False)
         TxText2.Focus()
         TxText2.BackColor = ColorNotFound
      Else
         ChFindFromTop.Checked = False
      End If
   End Sub

End Class
