''' <summary>
''' Holds billing data carriers: dpServiceLine is a plain set of public fields for one service line,
''' PatientBalance reads a patient's totals through Main.DM once in its constructor, and ProcCodeFee
''' looks up a provider fee rate by pay group. PatientBalance must compute its totals in a fixed
''' order because the pending figure is derived from the other three. ProcCodeFee settles insurance
''' versus patient pay when constructed but reads the fee only when GetFee is called, so Fee stays 0
''' until then.
''' </summary>
Public Class dpServiceLine
    Implements IDisposable
    Public IdTransact As Integer = 0
    Public IdPatient As Integer = 0
    Public PatientFullName As String = ""
    Public EMG As String = ""
    Public FamilyPlan As String = ""
    Public IdServPlace As Integer = 0
    ''' <summary>
    ''' Both service dates start at 12/30/1899 rather than Date.MinValue, so code testing for an
    ''' unset date has to compare with that value.
    ''' </summary>
    Public ServFrom As Date = #12/30/1899#
    Public ServTo As Date = #12/30/1899#
    ''' <summary>
    ''' Twelve diagnosis slots, 1 to 6 then G to L; the IsPointer flags below use the same twelve
    ''' suffixes.
    ''' </summary>
    Public IdDiagnos1 As Integer = 0
    Public IdDiagnos2 As Integer = 0
    Public IdDiagnos3 As Integer = 0
    Public IdDiagnos4 As Integer = 0
    Public IdDiagnos5 As Integer = 0
    Public IdDiagnos6 As Integer = 0
    Public IdDiagnosG As Integer = 0
    Public IdDiagnosH As Integer = 0
    Public IdDiagnosI As Integer = 0
    Public IdDiagnosJ As Integer = 0
    Public IdDiagnosK As Integer = 0
    Public IdDiagnosL As Integer = 0
    Public IsPointer1 As Boolean = False
    Public IsPointer2 As Boolean = False
    Public IsPointer3 As Boolean = False
    Public IsPointer4 As Boolean = False
    Public IsPointer5 As Boolean = False
    Public IsPointer6 As Boolean = False
    Public IsPointerG As Boolean = False
    Public IsPointerH As Boolean = False
    Public IsPointerI As Boolean = False
    Public IsPointerJ As Boolean = False
    Public IsPointerK As Boolean = False
    Public IsPointerL As Boolean = False
    Public Dollars As Decimal
    Public IdModA As Integer = 0
    Public IdModB As Integer = 0
    Public IdModC As Integer = 0
    Public IdModD As Integer = 0
    Public IdProcedure As Integer = 0
    Public IdUBRev As Integer = 0
    Public CodeUBRev As String = ""
    Public IdUBCode As Integer = 0
    Public CodeUBCode As String = ""
    Public IsUB04 As Boolean
    Public Units As Decimal
    Public NDCUnits As String = ""
    Public Note As String = ""
    Public PatientCount As Integer = 0
    Public IdProvider As Integer = 0
    Public IdRenderingProvider As Integer = 0
    Public IdInsur As Integer = 0
    Public IdPayGroup As Integer = 0
    Public RxNo As String = ""
    Public IsSupervising As Boolean = False
    Public Hospice As String = ""
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Выполняем очистку
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' Приватный метод очистки
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only EMG and FamilyPlan are cleared when disposing; every other field keeps its value
        ' and can still be read.
        If (disposing) Then
            Me.EMG = Nothing
            Me.FamilyPlan = Nothing
        End If
    End Sub

End Class

Public Class PatientBalance
    Public IdPatient As Integer
    Public ClaimProcs As arClaimProcs
    Public TotalCharges As Decimal
    Public PatientPortionBalance As Decimal
    Public InsuranceBalance As Decimal
    Public PendingBalance As Decimal

    Enum BalanceType
        Pending
        Patient
        Insurance
    End Enum

    Public Sub New(ByVal nIdPatient As Integer)
        IdPatient = nIdPatient
        ClaimProcs = New arClaimProcs

        ' A patient Id of 0 skips every query, leaving all four totals at 0 and ClaimProcs empty.
        If IdPatient = 0 Then Exit Sub
        TotalCharges = CalcTotalCharges()
        PatientPortionBalance = CalcPatPortionBalance()
        InsuranceBalance = CalcInsurBalance()
        ' Pending must come last: it subtracts InsuranceBalance and PatientPortionBalance from
        ' TotalCharges, so all three must already be set.
        PendingBalance = CalcPendingBalance()
    End Sub

    Private Function CalcTotalCharges() As Decimal
        Dim dt As DataView
        Dim dr As DataRow
        Dim fSum, fInterestPatSum As Decimal
        fInterestPatSum = 0D
        CalcTotalCharges = 0
        ' Sums the charged total of each claim of the patient that still has a nonzero balance and
        ' is not marked paid.
        dt = Main.DM.GetData("select ID as IDCLAIMS, TOTALCHARG from CLAIMS where IDPATIENT=" + IdPatient.ToString + " and CLAIMS.BALANCE<>0 and !PAID ")
        For Each dr In dt.Table.Rows
            fSum += CDec(dr("TOTALCHARG"))
        Next

        ' The patient's interest amount is added on top of the claim charges, so TotalCharges
        ' includes it.
        fInterestPatSum = Main.DM.GetInterestRatePatient(IdPatient)

        CalcTotalCharges = fSum + fInterestPatSum
    End Function
    Private Function CalcPendingBalance() As Decimal
        ' What is charged but not assigned to insurance or patient counts as pending; charges 500,
        ' insurance 200 and patient 120 give 180.
        Return TotalCharges - (InsuranceBalance + PatientPortionBalance)
    End Function
    Private Function CalcPatPortionBalance() As Decimal
        Return Main.DM.GetPatientPortionByPatient(IdPatient)
    End Function

    Private Function CalcInsurBalance() As Decimal
        Return Main.DM.GetInsurBalanceByPatient(IdPatient)
    End Function

    Public Function GetBalance(ByVal bType As BalanceType) As Decimal
        GetBalance = 0D
        Select Case bType
            Case BalanceType.Pending : Return PendingBalance
            Case BalanceType.Patient : Return PatientPortionBalance
            Case BalanceType.Insurance : Return InsuranceBalance
            Case Else : Return 0D
        End Select
    End Function
End Class

Public Class ProcCodeFee
    Private IdProcCode As Integer = 0
    Private IdProvider As Integer = 0
    Private IdInsur As Integer = 0
    Private IdInsurType As Integer = 0
    Private IdPayGroup As Integer = 0
    Private IsInsur As Boolean = False
    Private IsPatientPay As Boolean = False
    Public IsLoadedFee As Boolean = False
    Public Fee As Decimal = 0D
    Public IdModif1 As Integer
    Public IdModif2 As Integer
    Public Adjust As Double = 0

    Public Sub New(ByVal nIdProcCode As Integer, ByVal nIdProvider As Integer, ByVal nIdInsur As Integer, ByVal nIdPayGroup As Integer)
        IdProcCode = nIdProcCode
        IdProvider = nIdProvider
        IdInsur = nIdInsur
        IdPayGroup = nIdPayGroup

        ' A positive insurance Id means insurance pays and its type is read from the INSUR row; 0
        ' or a negative Id means the patient pays and IdInsurType stays 0.
        If IdInsur > 0 Then
            IsInsur = True
            IsPatientPay = False
            IdInsurType = Main.DM.GetDataFieldInt("SELECT PB33 FROM INSUR WHERE ID = " & IdInsur)
        Else
            IsInsur = False
            IsPatientPay = True
        End If
    End Sub

    Private Sub _GetFee()
        ' The query filters by provider only and keeps the single row with the highest IDINSUR.
        Dim rw As DataRow = Main.DM.GetDataRow("SELECT * FROM FEE WHERE IDPROVIDER = " & IdProvider & " ORDER BY IDINSUR DESC LIMIT 1" _
              )
        ' With no FEE row for the provider, Fee keeps its current value, 0 unless set earlier.
        If rw IsNot Nothing Then
            Main.DM.Insur.GetRowById2(IdInsur)

            ' Pay groups 1 to 5 pick the matching RATE column; any other group, such as 0 or 7,
            ' falls back to RATE1.
            Select Case IdPayGroup
                Case 1 : Fee = CDec(rw("RATE1"))
                Case 2 : Fee = CDec(rw("RATE2"))
                Case 3 : Fee = CDec(rw("RATE3"))
                Case 4 : Fee = CDec(rw("RATE4"))
                Case 5 : Fee = CDec(rw("RATE5"))
                Case Else : Fee = CDec(rw("RATE1"))
            End Select
        End If
    End Sub
    Public Sub GetFee()
        _GetFee()
    End Sub
End Class
