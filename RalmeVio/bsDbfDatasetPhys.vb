''' <summary>
''' Resolves identifier strings for a physician, whose class passes "PHYS" to the base constructor,
''' mainly from the PHYSIDS rows for that physician, choosing the column by the requested IDType.
''' GetID tries a PHYSIDS row for the exact insurer, then one whose IDTYPE equals the insurer's PB33
''' value, then falls back to TAXID or PROVUPIN on the physician's own row. GetIDByInsType skips the
''' insurer pass and matches a caller-given IDTYPE directly. GetIDByInsType2 instead returns a fixed
''' two-character string chosen by the IDTYPE of the physician's PHYSIDS rows.
''' </summary>
Public Class bsDbfDatasetPhys
    Inherits bsDbfDataset
    ''' <summary>
    ''' Only the first four values map to a PHYSIDS column; ID33NPIGroup and TAXID make every method
    ''' here return an empty string.
    ''' </summary>
    Public Enum IDType As Byte
        ID24JElectronic = 0
        ID33 = 1
        ID33B = 2
        ID31 = 3
        ID33NPIGroup = 4
        TAXID = 5
    End Enum
    Public Sub New()
        MyBase.New("PHYS")
    End Sub
    ''' <summary>
    ''' First hit wins: a PHYSIDS row with IDINSUR equal to nInsurID, then a row whose IDTYPE equals
    ''' the insurer's PB33, then TAXID for ID24JElectronic or PROVUPIN for the other three types.
    ''' </summary>
    Public Function GetID(nPhysID As Integer, nInsurID As Integer, nType As IDType) As String
        GetID = ""
        Dim v As DataView, r As DataRow, i As Integer, sField As String
        Select Case nType
            Case IDType.ID24JElectronic
                sField = "CODE24K"
            Case IDType.ID31
                sField = "CODE31"
            Case IDType.ID33
                sField = "CODE33"
            Case IDType.ID33B
                sField = "CODEEREF"
            Case Else
                Exit Function
        End Select
        v = DM.GetData("select * from PHYSIDS where IDPHYS=" & nPhysID.ToString)
        For Each r In v.Table.Rows
            If CInt(r("IDINSUR")) = nInsurID Then
                Return CStr(r(sField)).Trim
            End If
        Next

        'get by idtype
        Dim iTypeID As Integer, rInsur As DataRow = DM.Insur.GetRowById2(nInsurID)
        ' If the insurer row is missing, iTypeID stays 0, so a PHYSIDS row with IDTYPE 0 can still
        ' match.
        If Not rInsur Is Nothing Then iTypeID = CInt(rInsur("PB33"))
        For Each r In v.Table.Rows
            If CInt(r("IDTYPE")) = iTypeID Then
                Return CStr(r(sField)).Trim
            End If
        Next

        ' Reached only when no PHYSIDS row matched; an empty field in a matching row is still
        ' returned as-is, because the loops return on the row match, not on its content.
        Dim rwPhys As DataRow = DM.Phys.GetRowById2(nPhysID)
        If Not rwPhys Is Nothing Then
            Select Case nType
                Case IDType.ID24JElectronic
                    Return CStr(rwPhys("TAXID")).Trim
                Case IDType.ID31
                    Return CStr(rwPhys("PROVUPIN")).Trim
                Case IDType.ID33
                    Return CStr(rwPhys("PROVUPIN")).Trim
                Case IDType.ID33B
                    Return CStr(rwPhys("PROVUPIN")).Trim
            End Select
        End If

        Return ""
    End Function
    ''' <summary>
    ''' Same as GetID minus the insurer passes: the caller gives the IDTYPE to match, then the PHYS
    ''' row fallback applies.
    ''' </summary>
    Public Function GetIDByInsType(nPhysID As Integer, nInsIdType As Integer, nType As IDType) As String
        GetIDByInsType = ""
        Dim v As DataView, r As DataRow, i As Integer, sField As String
        Select Case nType
            Case IDType.ID24JElectronic
                sField = "CODE24K"
            Case IDType.ID31
                sField = "CODE31"
            Case IDType.ID33
                sField = "CODE33"
            Case IDType.ID33B
                sField = "CODEEREF"
            Case Else
                Exit Function
        End Select
        v = DM.GetData("select * from PHYSIDS where IDPHYS=" & nPhysID.ToString)
        For Each r In v.Table.Rows
            If CInt(r("IDTYPE")) = nInsIdType Then
                Return CStr(r(sField)).Trim
            End If
        Next

        Dim rwPhys As DataRow = DM.Phys.GetRowById2(nPhysID)
        If Not rwPhys Is Nothing Then
            Select Case nType
                Case IDType.ID24JElectronic
                    Return CStr(rwPhys("TAXID")).Trim
                Case IDType.ID31
                    Return CStr(rwPhys("PROVUPIN")).Trim
                Case IDType.ID33
                    Return CStr(rwPhys("PROVUPIN")).Trim
                Case IDType.ID33B
                    Return CStr(rwPhys("PROVUPIN")).Trim
            End Select
        End If

        Return ""
    End Function
    ''' <summary>
    ''' Returns the string for the first PHYSIDS row whose IDTYPE appears in the table below,
    ''' skipping rows with other types; nType only decides whether the search runs, not which string
    ''' comes back.
    ''' </summary>
    Public Function GetIDByInsType2(nPhysID As Integer, nInsIdType As Integer, nType As IDType) As String
        GetIDByInsType2 = ""
        Dim v As DataView, r As DataRow, i As Integer, sField As String
        Select Case nType
            Case IDType.ID24JElectronic, IDType.ID33, IDType.ID31, IDType.ID33B
                v = DM.GetData("select * from PHYSIDS where IDPHYS=" & nPhysID.ToString)
                For Each rw As DataRow In v.Table.Rows
                    Select Case CInt(rw("IDTYPE"))
                        Case 2 : Return "1G"
                        Case 3 : Return "0B"
                        Case 5 : Return "1A"
                        Case 6 : Return "1B"
                        Case 7 : Return "1C"
                        Case 8 : Return "1D"
                        Case 9 : Return "1H"
                        Case 10 : Return "B3"
                        Case 11 : Return "BQ"
                        Case 12 : Return "EI"
                        Case 13 : Return "FH"
                        Case 14 : Return "G2"
                        Case 15 : Return "SY"
                        Case 16 : Return "U3"
                        Case 17 : Return "X5"
                    End Select
                Next
        End Select
        Return ""
    End Function
End Class
