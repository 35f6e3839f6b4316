Partial Class vsCombo

    ''' <summary>
    ''' TxCode object
    ''' </summary>
    ''' <remarks></remarks>
    Public WithEvents TxCode As TextBox

End Class
