''' <summary>
''' Lookup dialog that turns name, account number, SSN, provider and insurance choices into a SQL
''' condition fragment. Construction reloads the combos and defaults the provider to all providers.
''' OK builds the fragment into PaynAdjFilter and closes the form. The electronic-payment button
''' opens the remittance form and closes without building a filter.
''' </summary>
Public Class FrPaynAdjLookUp

    ''' <summary>
    ''' Empty means no criteria; every condition added starts with AND, so the text can follow an
    ''' existing condition.
    ''' </summary>
    Public PaynAdjFilter As String = ""

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()

    End Sub
    Private Sub FormNew()

        CmProvider.ReloadData()
        CmInsPrimary.ReloadData()
        CmInsSecondary.ReloadData()
        CmInsTertiary.ReloadData()
        CmInsDependent.ReloadData()

        BtEPayment.Visible = LC_Electronic_Payments

        CmProvider.Value = C_ID_ALLPROVIDERS

    End Sub
    Private Sub SetFilter()

        PaynAdjFilter = ""

        ' Names match by prefix, and quotes are doubled, so input a'b becomes LIKE 'A''B%'.
        If TxLastName.Text.Trim <> "" Then PaynAdjFilter += String.Format(" AND trim(upper(patient1.lastname)) like '{0}%' ", TxLastName.Text.Trim.ToUpper.Replace("'", "''"))
        If TxFirstName.Text.Trim <> "" Then PaynAdjFilter += String.Format(" AND trim(upper(patient1.firstname)) like '{0}%' ", TxFirstName.Text.Trim.ToUpper.Replace("'", "''"))
        If TxPAN.Text.Trim <> "" Then PaynAdjFilter += String.Format(" AND trim(upper(patient1.pan)) = '{0}' ", TxPAN.Text.Trim.ToUpper.Replace("'", "''"))
        ' Index 0 adds no provider condition.
        If CmProvider.SelectedIndex <> 0 Then PaynAdjFilter += String.Format(" AND patient2.IDPHYSPROV = {0} ", CmProvider.Value)
        ' Insurance values below 1 add no condition.
        If CmInsPrimary.Value >= 1 Then PaynAdjFilter += String.Format(" AND PINS.IDINSUR = {0} ", CmInsPrimary.Value)
        If CmInsSecondary.Value >= 1 Then PaynAdjFilter += String.Format(" AND SINS.IDINSUR = {0} ", CmInsSecondary.Value)
        If TxSSN.Value.Trim <> "" Then PaynAdjFilter += String.Format(" AND TRIM(PATIENT2.SSN) = '{0}' ", TxSSN.Value.Trim.Replace("'", "''"))

    End Sub
    Private Sub BtOK_Click(sender As System.Object, e As System.EventArgs) Handles BtOK.Click

        SetFilter()
        Me.Close()

    End Sub
    Private Sub BtEPayment_Click(sender As Object, e As EventArgs) Handles BtEPayment.Click

        Dim f As New FrElectronicRemittance

        f.ShowDialog()
        f.Dispose()

        Me.Close()

    End Sub


End Class
