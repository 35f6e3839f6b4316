' Deletes a claim or a patient together with their dependent rows, and turns codes for diagnoses,
' modifiers, procedures, providers and states into table IDs. It also collects a patient's active
' insurance detail IDs. Each method builds SQL text and runs it through Main.DM. Deletes report
' failure through SetError and False, while lookups return 0 or an empty name when nothing
' matches. Lookups upper-case and trim their input, double backslashes and single quotes before
' quoting it, then recheck each returned row's code in memory.
Imports ExtAPI.ZENTEVEL
Imports System.Windows.Forms
Imports ExtAPI.LippiDialogs
Imports ExtAPI.ZentevelDialogs
Imports System.Data.OleDb
Imports ExtAPI
Imports RalmeVio.Renderers
Imports System.IO.Directory
Imports System.IO.File
Imports RalmeVio.EDI

Partial Public Class ZENTEVELExtAPI
    Implements IExtAPI

#Region "Claims Reference API"

#Region "Delete Claim"

    ''' <summary>
    ''' Returns False with error 3 for a null claim, 4 for an Id below 1 and 8 when no CLAIMS row
    ''' has that Id. Otherwise it deletes the claim and its child rows and recalculates the
    ''' patient's balance.
    ''' </summary>
    Private Function _DeleteClaim(ByVal oClaim As ExtAPI.blClaims.drClaim) As Boolean
        Dim objDV As DataView
        Dim idPatient As Integer
        ClearErrors()
        If oClaim Is Nothing Then
            SetError(3)
            Return False
        End If

        If oClaim.Id < 1 Then
            SetError(4, "Id")
            Return False
        End If

        ' The owning patient's ID has to be read before the claim row is deleted, because the
        ' balance update at the end needs it.
        objDV = Main.DM.GetData("select ID,IDPATIENT from CLAIMS where ID=" & oClaim.Id.ToString)
        If objDV.Count < 1 Then
            SetError(8)
            Return False
        End If

        idPatient = objDV.Item(0)("IDPATIENT")

        ' Only IDPATIENT was needed, so the fetched rows and the view are released here.
        objDV.Table.Clear()
        objDV.Dispose()
        objDV = Nothing


        ' These deletes are keyed by claim ID. UB procedure lines are removed only when the claim
        ' is flagged as UB04.
        Main.DM.Execute("delete from CLAIMS where ID=" & oClaim.Id.ToString)
        Main.DM.Execute("delete from PAYNADJ where IDCLAIMS=" & oClaim.Id.ToString)
        Main.DM.Execute("delete from TRANSACT where IDCLAIMS=" & oClaim.Id.ToString)
        Main.DM.Execute("delete from PATDOCS where IDCLAIM=" & oClaim.Id.ToString)
        Main.DM.Execute("delete from NOTES where IDCLAIM=" & oClaim.Id.ToString)
        If oClaim.IsUB04 Then
            Main.DM.Execute("delete from UBPROCS where IDCLAIMS=" & oClaim.Id.ToString)
        End If


        ' This runs after every delete so the recomputed balance no longer counts the removed
        ' transactions and payments.
        Main.DM.UpdatePatientBalance(idPatient)

        ' Clears errors again so that a successful delete returns with no error recorded.
        ClearErrors()
        Return True
    End Function

    ''' <summary>
    ''' Finds the patient by PAN: the input is upper-cased but not trimmed, while the stored PAN is
    ''' trimmed and upper-cased in SQL. If no ID above 0 is found, it sets E_DATANOTFOUND and
    ''' returns False.
    ''' </summary>
    Private Function _DeletePatient(ByVal PAN As String) As Boolean

        Dim _idpatient_ As Integer = 0

        _idpatient_ = Main.DM.GetDataFieldInt("SELECT ID FROM PATIENT1 WHERE UPPER(TRIM(PAN)) = '" & PAN.ToString.ToUpper.Replace("\", "\\").Replace("'", "''") & "'")

        ' The four patient tables are keyed by ID and the rest by IDPATIENT. Balances are not
        ' recalculated because the patient itself is removed.
        If _idpatient_ > 0 Then

            Main.DM.Execute("DELETE FROM PATIENT1 where ID = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM PATIENT2 where ID = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM PATDEF where ID = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM PATEXT where ID = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM AUDITTRAIL where IDPATIENT = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM CLAIMOCCURNCOND where IDPATIENT = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM CLAIMS where IDPATIENT = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM COPAY where IDPATIENT = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM INSURDETAILS where IDPATIENT = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM NOTES where IDPATIENT = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM PAYNADJ where IDPATIENT = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM PRIORAUT where IDPATIENT = " & _idpatient_.ToString)
            Main.DM.Execute("DELETE FROM TRANSACT where IDPATIENT = " & _idpatient_.ToString)

        Else
            SetError(E_DATANOTFOUND)
            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns the DIAGNOS ID of the zero-based nth code in a comma-separated list, or 0. For "A1,
    ''' B2, C3" with n=1, pass j=0 takes A1, pass j=1 takes B2 and exits because j=n, so B2 is
    ''' looked up.
    ''' </summary>
    Private Function GetIdDiagCode(ByVal sDiagCode As String, ByVal n As Integer) As Integer
        Dim i, j As Integer
        Dim dv1 As DataView
        Dim sDiag As String
        Dim ID As Integer = 0

        sDiagCode = sDiagCode.ToUpper().Trim()
        If sDiagCode = "" Then Return ID

        sDiag = sDiagCode
        j = -1
        ' A list with no comma holds only position 0, so any n above 0 fails at once.
        If sDiagCode.IndexOf(",") = -1 AndAlso n > 0 Then Return ID
        While (sDiagCode.Length > 0)
            j = j + 1
            If (sDiagCode.IndexOf(",") > -1) Then
                sDiag = sDiagCode.Substring(0, sDiagCode.IndexOf(",")).Trim()
                sDiagCode = sDiagCode.Substring(sDiagCode.IndexOf(",") + 1).Trim()
            Else
                sDiag = sDiagCode.Trim()
                sDiagCode = ""
                ' The list ended before position n was reached, for example "A1,B2" with n=2.
                If j < n Then Return ID
            End If

            If sDiagCode = "" OrElse j = n Then Exit While

        End While

        ' Catches a list that empties through a trailing comma. For "A1," with n=1, the loop exits
        ' with j=0 and sDiagCode empty, so 0 is returned.
        If j < n Then Return ID

        ' SQL already matches the trimmed, upper-cased code. The loop repeats the comparison in
        ' .NET and returns the ID of the first matching row.
        dv1 = Main.DM.GetData("select ID,CODE from DIAGNOS where upper(trim(CODE))='" & sDiag.Replace("\", "\\").Replace("'", "''") & "'")
        For i = 0 To dv1.Count - 1
            If CStr(dv1(i)("CODE")).Trim.ToUpper = sDiag Then
                ID = dv1(i)("ID")
                dv1.Table.Clear()
                dv1.Dispose()
                dv1 = Nothing
                Return ID
            End If
        Next
        dv1.Table.Clear()
        dv1.Dispose()
        dv1 = Nothing
        Return ID
    End Function
    ''' <summary>
    ''' Uses the same list-position rules as GetIdDiagCode, but looks the selected code up in
    ''' MODIFIER.
    ''' </summary>
    Private Function GetIdModifier(ByVal sModifier As String, ByVal n As Integer) As Integer
        Dim i, j As Integer
        Dim dv1 As DataView
        Dim sMod As String
        Dim ID As Integer = 0

        sModifier = sModifier.ToUpper().Trim()
        If sModifier = "" Then Return ID

        sMod = sModifier
        j = -1
        If sModifier.IndexOf(",") = -1 AndAlso n > 0 Then Return ID
        While (sModifier.Length > 0)
            j = j + 1
            If sModifier.IndexOf(",") > -1 Then
                sMod = sModifier.Substring(0, sModifier.IndexOf(",")).Trim()
                sModifier = sModifier.Substring(sModifier.IndexOf(",") + 1).Trim()
            Else
                sMod = sModifier.Trim()
                sModifier = ""
                If j < n Then Return ID
            End If
            If sModifier = "" OrElse j = n Then Exit While
        End While

        If j < n Then Return ID

        dv1 = Main.DM.GetData("select ID,CODE from MODIFIER where upper(trim(CODE))='" & sMod.Replace("\", "\\").Replace("'", "''") & "'")
        For i = 0 To dv1.Count - 1
            If CStr(dv1(i)("CODE")).Trim.ToUpper = sMod Then
                ID = dv1(i)("ID")
                dv1.Table.Clear()
                dv1.Dispose()
                dv1 = Nothing
                Return ID
            End If
        Next
        dv1.Table.Clear()
        dv1.Dispose()
        dv1 = Nothing
        Return ID
    End Function
    ''' <summary>
    ''' Takes the whole string as one procedure code, with no list splitting. An empty code is still
    ''' queried, and 0 is returned when nothing matches.
    ''' </summary>
    Private Function GetIdProcedure(ByVal sProcCode As String) As Integer
        sProcCode = sProcCode.ToUpper.Trim
        Dim dv1 As DataView, i As Integer
        Dim ID As Integer = 0

        dv1 = Main.DM.GetData("select ID,CODE from PROCCODE where upper(trim(CODE))='" & sProcCode.Replace("\", "\\").Replace("'", "''") & "'")
        For i = 0 To dv1.Count - 1
            If CStr(dv1(i)("CODE")).Trim.ToUpper = sProcCode Then
                ID = dv1(i)("ID")
                dv1.Table.Clear()
                dv1.Dispose()
                dv1 = Nothing
                Return ID
            End If
        Next
        dv1.Table.Clear()
        dv1.Dispose()
        dv1 = Nothing
        Return ID
    End Function

    ''' <summary>
    ''' Blank input returns 0 without querying. Only PHYS rows whose PROVIDER flag is true are
    ''' searched, and the row's ID comes from GetDataRow's result.
    ''' </summary>
    Private Function _GetIdProvider(ByVal sProvCode As String) As Integer

        sProvCode = sProvCode.ToUpper().Trim()

        If sProvCode.Trim.Length = 0 Then Return 0

        Dim row As DataRow = Main.DM.GetDataRow("select ID,CODE from PHYS where PROVIDER AND UPPER(TRIM(CODE)) = '" + sProvCode.Trim.ToUpper.Replace("\", "\\").Replace("'", "''") + "'")

        If row IsNot Nothing Then
            Return row("ID")
        Else
            Return 0
        End If


    End Function

    ''' <summary>
    ''' Loads every provider row and scans it in memory for the first code match. The name is built
    ''' by Phys.GetFullName, and an empty string is returned when no code matches.
    ''' </summary>
    Private Function _GetFullNameProvider(ByVal sProvCode As String) As String
        Dim dv1 As DataView, i As Integer
        dv1 = Main.DM.GetData("select * from PHYS where PROVIDER")
        sProvCode = sProvCode.ToUpper.Trim
        Dim sName As String = ""
        For i = 0 To dv1.Count - 1
            If CStr(dv1(i)("CODE")).Trim.ToUpper() = sProvCode Then
                sName = Main.DM.Phys.GetFullName(dv1(i))
                dv1.Table.Clear()
                dv1.Dispose()
                dv1 = Nothing
                Return sName
            End If
        Next
        dv1.Table.Clear()
        dv1.Dispose()
        dv1 = Nothing
        Return sName
    End Function

    ''' <summary>
    ''' Returns the ID of the first STATES row whose trimmed, upper-cased code equals the input, or
    ''' 0.
    ''' </summary>
    Private Function _GetIdState(ByVal sState As String) As Integer
        Dim dv As DataView, i As Integer
        Dim ID As Integer = 0

        sState = sState.ToUpper.Trim

        dv = Main.DM.GetData("select * from STATES where trim(upper(code)) = '" & sState.Replace("\", "\\").Replace("'", "''") & "'")

        For i = 0 To dv.Count - 1
            If CStr(dv(i)("CODE")).Trim.ToUpper = sState Then
                ID = dv(i)("ID")
                dv.Table.Clear()
                dv.Dispose()
                dv = Nothing
                Return ID
            End If
        Next
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return ID
    End Function

    ''' <summary>
    ''' Holds INSURDETAILS row IDs, one per insurance rank, plus the one chosen for the caller; 0
    ''' means not found.
    ''' </summary>
    Private Class ClaimInsurHist
        Public IdInsurDet As Integer = 0
        Public IdInsurPri As Integer = 0
        Public IdInsurSec As Integer = 0
        Public IdInsurTer As Integer = 0
    End Class

    ''' <summary>
    ''' Reads the patient's active insurance detail rows. If there are none, or IdInsur is not above
    ''' 0, every field stays 0.
    ''' </summary>
    Private Function _GetClaimInsuranceHistory(ByVal IdPatient As Integer, ByVal IdInsur As Integer, ByVal InsurType As Integer) As ClaimInsurHist
        Dim ret As New ClaimInsurHist
        Dim dv As New DataView

        dv = Main.DM.GetData("SELECT ID, INSTYPE, IDINSUR FROM INSURDETAILS WHERE IDPATIENT = " & IdPatient.ToString() & " AND ISACTIVE ")
        If dv IsNot Nothing AndAlso dv.Count > 0 AndAlso IdInsur > 0 Then
            Dim row As DataRowView

            ' When several active rows share a rank, the later row overwrites the earlier one.
            ' Independent rows are skipped in this pass.
            For i As Integer = 0 To dv.Count - 1
                row = dv(i)
                Select Case row("INSTYPE").ToString.ToUpper.Trim
                    Case "PRIMARY"
                        ret.IdInsurPri = row("ID")
                    Case "SECONDARY"
                        ret.IdInsurSec = row("ID")
                    Case "TERTIARY"
                        ret.IdInsurTer = row("ID")
                    Case "INDEPENDENT"
                End Select
            Next

            row = Nothing

            ' For primary, the chosen ID is the primary row regardless of IdInsur. For
            ' independent, it is the first active independent row whose IDINSUR equals IdInsur.
            ' Any other type leaves IdInsurDet at 0.
            If InsurType = Main.PRIMARY Then
                ret.IdInsurDet = ret.IdInsurPri
            ElseIf InsurType = Main.INDEPENDENT Then
                dv.RowFilter = " IdInsur = " & IdInsur & " AND trim(InsType) = 'Independent' "
                If dv.Count > 0 Then
                    ret.IdInsurDet = dv(0)("ID")
                End If
            End If

        End If

        Return ret

    End Function

#End Region

#End Region

End Class
