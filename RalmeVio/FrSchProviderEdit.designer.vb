Partial Class FrSchProviderEdit
    Inherits bsFormRf

    Friend WithEvents BtPrint As RalmeVio.BtPrint
    Friend WithEvents BtRptSuperBill As BtPrint
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxBalance As bsTextbox
    Friend WithEvents BtSmPatient As BtSmPatient
    Friend WithEvents BtRecurrence As bsBtRecurrence
    Friend WithEvents BtRepProcedures As bsBtRepProc
    Friend WithEvents ChVisited As RalmeVio.BsCheckBox
    Friend WithEvents BtAddClaim As bsBtClaimsClosed
    Friend WithEvents TxNotes As System.Windows.Forms.TextBox
    Friend WithEvents LbNotes As System.Windows.Forms.Label
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxPAN As RalmeVio.spLookUpPatientControl
    Friend WithEvents BtDelete As RalmeVio.bsBtDelete
    Friend WithEvents TxLastName As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxFirstName As System.Windows.Forms.TextBox
    Friend WithEvents TxNewPatPhone As RalmeVio.bsMask.bsTxPhone
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents RbPatient As System.Windows.Forms.RadioButton
    Friend WithEvents RbNewPatient As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxPatPhone As RalmeVio.bsMask.bsTxPhone
    Friend WithEvents TxPatWorkPhone As RalmeVio.bsMask.bsTxPhone
    Friend WithEvents TxPatCoPay As TextBox
    Friend WithEvents BtSmallCalendar As RalmeVio.BtZentevel
    Friend WithEvents LbDayOfWeek As Label
    Friend WithEvents CmTimeFr As CmTime
    Friend WithEvents CmTimeTo As CmTime

End Class
