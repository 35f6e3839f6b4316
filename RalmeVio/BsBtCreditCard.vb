Public Class bsBtCreditCard
  Inherits Global.RalmeVio.BtZentevel

  Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Name = "BtCredit"
    ' Runs after InitializeComponent, so these values override the designer settings.
    Width = 90
    Height = 25
    Text = "&Credit Card"
    Try
      Image = Main.IC.BtCoPay_A
    Catch
    End Try
  End Sub

End Class
