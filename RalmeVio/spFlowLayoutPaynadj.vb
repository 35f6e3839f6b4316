''' <summary>
''' A flow panel that lists one claim's service lines as CtlPaynAdjServiceLine controls and collects
''' the amounts entered for one payment or adjustment. LoadData runs Load to query the lines. It
''' then builds a PaynAdjServiceLine for each row, takes its balance from ClaimBalance, and hooks
''' the control's UpdateTotalAmount so TotalAmount is recomputed and the panel's own event is
''' raised. SaveData replaces this payment's PAYNADJDETAILS rows with the amounts held in the line
''' controls. IsDetails decides both whether stored amounts are loaded and whether anything is
''' written back.
''' </summary>
Public Class spFlowLayoutPaynadj
    Inherits FlowLayoutPanel
    Public IdClaim As Integer = 0
    Public IdPaynAdj As Integer = 0
    ''' <summary>
    ''' Rows from the last Load, one per transaction of the claim, with columns IDTRANSACT, DOS,
    ''' CHARGE, PROCCODE and AMOUNT.
    ''' </summary>
    Dim dvTransDet As DataView
    Public IsDetails As Boolean = False
    ''' <summary>
    ''' Kept up to date only by _UpdateTotalAmount; GetSumAmount computes the same sum without
    ''' touching this field.
    ''' </summary>
    Public TotalAmount As Decimal = 0.0
    ''' <summary>
    ''' Built anew on each LoadData that finds rows, and used to fill each line's Balance.
    ''' </summary>
    Private ClaimBalance As ClaimBalance
    Public Event UpdateTotalAmount()
    ''' <summary>
    ''' Values handed to each line control, which the panel later reads back through dp for totals
    ''' and saving.
    ''' </summary>
    Public Class PaynAdjServiceLine
        Public IdClaim As Integer = 0
        Public IdPaynadj As Integer = 0
        Public IdProcCode As Integer = 0
        Public IdTransact As Integer = 0
        Public DOS As Date = #12/30/1899#
        Public ProcCode As String = ""
        Public Charge As Decimal = 0.0
        Public Balance As Decimal = 0.0
        Public Amount As Decimal = 0.0
    End Class
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Loads the lines at once, so IdClaim, IdPaynAdj and IsDetails must already be set when Load
    ''' runs.
    ''' </summary>
    Public Sub New(ByVal idclaim As Integer, ByVal idpaynadj As Integer, ByVal isdetails As Boolean)
        MyBase.New()
        Me.IdClaim = idclaim
        Me.IdPaynAdj = idpaynadj
        Me.IsDetails = isdetails
        LoadData()
    End Sub
    ''' <summary>
    ''' Drops the line controls and cached data but keeps the ids, so LoadData can repopulate the
    ''' panel.
    ''' </summary>
    Public Sub Clear()
        Me.Controls.Clear()
        Me.dvTransDet = Nothing
        Me.ClaimBalance = Nothing
    End Sub
    Public Function LoadData() As Boolean
        Me.Controls.Clear()
        Call Load()
        ' With no rows, the panel stays empty and ClaimBalance is not created or replaced.
        If Me.dvTransDet Is Nothing OrElse Me.dvTransDet.Count = 0 Then Return False
        Me.ClaimBalance = New ClaimBalance(Me.IdClaim, True)
        For Each drv As DataRowView In dvTransDet
            Dim dp As New PaynAdjServiceLine
            dp.IdClaim = Me.IdClaim
            dp.IdPaynadj = Me.IdPaynAdj
            dp.IdTransact = CType(drv("IDTRANSACT"), Integer)
            dp.DOS = CType(drv("DOS"), Date)
            dp.Charge = CType(drv("CHARGE"), Decimal)
            dp.ProcCode = drv("PROCCODE").ToString
            dp.Amount = CType(drv("AMOUNT"), Decimal)
            ' GetLineBalance needs ClaimBalance, which is why it is created just before this loop.
            dp.Balance = GetLineBalance(dp.IdTransact)
            Dim _lInstance As New CtlPaynAdjServiceLine(dp)
            AddHandler _lInstance.UpdateTotalAmount, AddressOf _UpdateTotalAmount
            Me.Controls.Add(_lInstance)
        Next
        Return True
    End Function
    Private Function GetLineBalance(ByVal idtrans As Integer) As Decimal
        Return Me.ClaimBalance.GetBalance(idtrans)
    End Function
    ''' <summary>
    ''' Listeners get the event once per line control, each time with the running total so far, so
    ''' only the last call carries the full sum.
    ''' </summary>
    Private Sub _UpdateTotalAmount()
        Me.TotalAmount = 0.0
        For Each ctrl As Control In Me.Controls
            If TypeOf (ctrl) Is CtlPaynAdjServiceLine Then
                Me.TotalAmount += DirectCast(ctrl, CtlPaynAdjServiceLine).dp.Amount
                RaiseEvent UpdateTotalAmount()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Picks one of four queries. ISUB04 claims take the code from UBREVS; other claims join
    ''' PROCCODE and concatenate SCUT and CODE. GROUP BY 1 keeps one row per transaction.
    ''' </summary>
    Private Sub Load()
        Dim isub04 As Boolean = False
        isub04 = Main.DM.Claims.GetFieldBooleanById(Me.IdClaim, "ISUB04")
        ' Detail mode joins PAYNADJDETAILS limited to this IdPaynAdj, so AMOUNT is this payment's
        ' stored amount per line, or 0.00 when it has none.
        If Me.IsDetails Then
            If isub04 Then
                dvTransDet = Main.DM.GetData("SELECT TRANSACT.ID AS IDTRANSACT," & _
                                          "SERVFROM AS DOS, UNITSCHARG AS CHARGE, TRIM(UBREVS.CODE) AS PROCCODE , " & _
                                          "IFNULL(PAYNADJDETAILS.AMOUNT,0.00) AS AMOUNT " & _
                                          "FROM TRANSACT " & _
                                          "LEFT JOIN PAYNADJDETAILS ON TRANSACT.ID  = PAYNADJDETAILS.IDTRANSACT " & _
                                          "AND PAYNADJDETAILS.IDPAYNADJ = " & _
                                          Me.IdPaynAdj.ToString & _
                                          " LEFT JOIN UBCODES ON UBCODES.ID = TRANSACT.IDUBCODE LEFT JOIN UBREVS ON UBREVS.ID = TRANSACT.IDUBREV WHERE TRANSACT.IDCLAIMS = " & Me.IdClaim.ToString & " GROUP BY 1 ORDER BY TRANSACT.ID ")
            Else
                dvTransDet = Main.DM.GetData("SELECT TRANSACT.ID AS IDTRANSACT," & _
                                          "SERVFROM AS DOS, UNITSCHARG AS CHARGE, " & _
                                          "IFNULL(PAYNADJDETAILS.AMOUNT,0.00) AS AMOUNT," & _
                                          " CONCAT(TRIM(PROCCODE.SCUT),TRIM(PROCCODE.CODE)) AS PROCCODE " & _
                                          "FROM TRANSACT " & _
                                          "LEFT JOIN PAYNADJDETAILS ON TRANSACT.ID  = PAYNADJDETAILS.IDTRANSACT " & _
                                          "AND PAYNADJDETAILS.IDPAYNADJ = " & _
                                          Me.IdPaynAdj.ToString & _
                                          " LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE WHERE TRANSACT.IDCLAIMS = " & Me.IdClaim.ToString & " GROUP BY 1 ORDER BY TRANSACT.ID ")
            End If
            ' Stops here so the non-detail queries below are not run.
            Exit Sub
        End If
        ' Outside detail mode every line starts at 0.00, whatever amounts are already stored.
        If isub04 Then
            dvTransDet = Main.DM.GetData("SELECT TRANSACT.ID AS IDTRANSACT," & _
                                      "SERVFROM AS DOS, UNITSCHARG AS CHARGE, TRIM(UBREVS.CODE) AS PROCCODE ," & _
                                      " 0.00 AS AMOUNT " & _
                                      "FROM TRANSACT " & _
                                      "LEFT JOIN PAYNADJDETAILS ON TRANSACT.ID  = PAYNADJDETAILS.IDTRANSACT LEFT JOIN UBCODES ON UBCODES.ID = TRANSACT.IDUBCODE LEFT JOIN UBREVS ON UBREVS.ID = TRANSACT.IDUBREV WHERE TRANSACT.IDCLAIMS = " & Me.IdClaim.ToString & " GROUP BY 1 ORDER BY TRANSACT.ID ")
        Else
            dvTransDet = Main.DM.GetData("SELECT TRANSACT.ID AS IDTRANSACT," & _
                                       "SERVFROM AS DOS, UNITSCHARG AS CHARGE, " & _
                                       "0.00 AS AMOUNT," & _
                                       " CONCAT(TRIM(PROCCODE.SCUT),TRIM(PROCCODE.CODE)) AS PROCCODE " & _
                                       "FROM TRANSACT " & _
                                       "LEFT JOIN PAYNADJDETAILS ON TRANSACT.ID  = PAYNADJDETAILS.IDTRANSACT " & _
                                       "LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE WHERE TRANSACT.IDCLAIMS = " & Me.IdClaim.ToString & " GROUP BY 1 ORDER BY TRANSACT.ID ")
        End If
    End Sub
    ''' <summary>
    ''' Deletes all of this payment's detail rows first. In detail mode one row per line control is
    ''' then written, including lines whose amount is 0; outside detail mode none are written back.
    ''' </summary>
    Public Function SaveData() As Boolean
        Main.DM.Execute("DELETE FROM PAYNADJDETAILS WHERE IDPAYNADJ = " & Me.IdPaynAdj.ToString)
        If Me.IsDetails Then
            For Each ctrl As Control In Me.Controls
                If TypeOf (ctrl) Is CtlPaynAdjServiceLine Then
                    Dim drPaynAdjDet As DataRow = Main.DM.PaynAdjDetails.GetNewRow()
                    drPaynAdjDet("IDTRANSACT") = DirectCast(ctrl, CtlPaynAdjServiceLine).dp.IdTransact
                    drPaynAdjDet("IDPAYNADJ") = Me.IdPaynAdj.ToString
                    drPaynAdjDet("AMOUNT") = DirectCast(ctrl, CtlPaynAdjServiceLine).dp.Amount
                    Main.DM.PaynAdjDetails.SaveRowById(drPaynAdjDet, 0)
                End If
            Next
        End If
        Return True
    End Function
    ''' <summary>
    ''' Sums the line amounts on demand without raising UpdateTotalAmount.
    ''' </summary>
    Public Function GetSumAmount() As Decimal
        Dim summa As Decimal = 0
        For Each ctrl As Control In Me.Controls
            If TypeOf (ctrl) Is CtlPaynAdjServiceLine Then
                summa += DirectCast(ctrl, CtlPaynAdjServiceLine).dp.Amount
            End If
        Next
        Return summa
    End Function
End Class
