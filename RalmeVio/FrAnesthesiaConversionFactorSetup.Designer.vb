Partial Class FrAnesthesiaConversionFactorSetup
    Inherits Form

    Private GridFactors As bsGrid
    Private TxName As TextBox
    Private TxLocalityType As TextBox
    Private TxRateYear As TextBox
    Private TxSource As TextBox
    Private TxRateAmount As bsMask.bsDecimalTextBox
    Private WithEvents BtSaveFactor As Button
    Private WithEvents BtDeleteFactor As Button
    Private WithEvents BtUseSelected As Button
    Private WithEvents BtClear As Button
    Private WithEvents BtCancel As Button

    Private Sub InitializeComponent()
        Text = "Anesthesia Conversion Factors"
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(560, 430)

        GridFactors = New bsGrid()
        GridFactors.Location = New Point(12, 12)
        GridFactors.Size = New Size(536, 360)
        GridFactors.ReadOnly = True
        GridFactors.AllowUserToAddRows = False
        GridFactors.AllowUserToDeleteRows = False
        GridFactors.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        GridFactors.MultiSelect = False

        BtUseSelected = New Button()
        BtUseSelected.Location = New Point(228, 385)
        BtUseSelected.Size = New Size(130, 25)
        BtUseSelected.Text = "Use Selected"

        BtClear = New Button()
        BtClear.Location = New Point(365, 385)
        BtClear.Size = New Size(130, 25)
        BtClear.Text = "Clear Selection"

        BtCancel = New Button()
        BtCancel.Location = New Point(12, 385)
        BtCancel.Size = New Size(90, 25)
        BtCancel.Text = "Cancel"
        BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Controls.Add(GridFactors)
        Controls.Add(BtUseSelected)
        Controls.Add(BtClear)
        Controls.Add(BtCancel)
        CancelButton = BtCancel

        AddHandler GridFactors.SelectionChanged, AddressOf GridFactors_SelectionChanged
    End Sub

End Class
