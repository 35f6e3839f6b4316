<Global.System.ComponentModel.DesignerCategory("code")> _
Public Class RptAdjustmentsData
    Inherits DataSet

    Public Sub New()
        CreateTables()
    End Sub

    Public Function LoadData(ByRef Params As RptAdjustments.RptParams) As Boolean
        Try
            Dim dv As DataView = Main.DM.GetData("select NAME from SYSINFO")
            If dv Is Nothing Then Return False

            Dim dvPhys As DataView = Main.DM.GetData("select * from PHYS where ID=" & Params.IdProvider.ToString)
            If dvPhys Is Nothing Then Return False

            Dim dvData As DataView = Main.DM.GetData("select PAYNADJ.PNBDATE, PATIENT1.FIRSTNAME, PATIENT1.LASTNAME, PATIENT1.PAN, CLAIMS.TOTALCHARG, PAYNADJ.AMOUNT, PAYTYPE.NAME as TYPE, CLAIMS.ID as  IDCLAIMS, CLAIMS.DOS from PAYNADJ" & _
                                                     " join CLAIMS on CLAIMS.ID=PAYNADJ.IDCLAIMS" & _
                                                     " join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID" & _
                                                     " join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID" & _
                                                     " left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID" & _
                                                     " left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID" & _
                                                     " left join INSURDETAILS TINS on CLAIMS.IDINSURTER=TINS.ID" & _
                                                     " left join INSURDETAILS IINS on CLAIMS.IDINSURDET=IINS.ID and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI" & _
                                                     " left join PAYTYPE on PAYTYPE.ID=PAYNADJ.IDPAYTYPE" & _
                                                     " where CLAIMS.IDRENDPROV=" & Params.IdProvider.ToString & " and ((PAYNADJ.PNBTYPE2=1 and PINS.IDINSUR=" & Params.IdInsurance.ToString & _
                                                     ") or (PAYNADJ.PNBTYPE2=2 and SINS.IDINSUR=" & Params.IdInsurance.ToString & _
                                                     ") or (PAYNADJ.PNBTYPE2=6 and TINS.IDINSUR=" & Params.IdInsurance.ToString & _
                                                     ") or (PAYNADJ.PNBTYPE2=7 and IINS.IDINSUR=" & Params.IdInsurance.ToString & ")) and PAYNADJ.PNBDATE between " & _
                                                     Main.DtoC(Params.ReportFrom) & " and " & Main.DtoC(Params.ReportTo) & _
                                                     " and (not PAYNADJ.REFUND and PAYNADJ.PNBTYPE=3 ) order by 1, 3, 2 ")
            If dvData Is Nothing Then Return False
            If dvData.Table.Rows.Count = 0 Then Return False

            For Each row As DataRow In dvData.Table.Rows
                Dim rw As DataRow
                rw = Tables("DATA").NewRow()
                rw.Item("DATE") = CType(row.Item("PNBDATE"), Date).ToString("MM/dd/yy")
                rw.Item("DOS") = CType(row.Item("DOS"), Date).ToString("MM/dd/yy")
                rw.Item("PAN") = row.Item("PAN")
                rw.Item("PATIENT") = CType(row.Item("LASTNAME"), String).Trim + ", " + CType(row.Item("FIRSTNAME"), String).Trim
                rw.Item("CHARGE") = CType(row.Item("TOTALCHARG"), Decimal).ToString("###,##0.00")
                If TypeOf row.Item("TYPE") Is DBNull Then
                    rw.Item("TYPE") = ""
                Else
                    rw.Item("TYPE") = row.Item("TYPE")
                End If
                rw.Item("AMOUNT") = CType(row.Item("AMOUNT"), Decimal).ToString("###,##0.00")
                rw.Item("ID") = 1
                Tables("DATA").Rows.Add(rw)
            Next

            Dim rwCaption = Tables("CAPTION").NewRow
            If dv.Table.Rows.Count > 0 Then
                rwCaption.Item("COMPANY") = dv.Table.Rows(0).Item("NAME")
            Else
                rwCaption.Item("COMPANY") = ""
            End If
            rwCaption.Item("TITLE") = "Adjustments"
            rwCaption.Item("SUBTITLE1") = Params.ReportFrom.ToString("MM/dd/yyyy") & " - " & Params.ReportTo.ToString("MM/dd/yyyy")
            If dvPhys.Table.Rows.Count > 0 Then
                If CType(dvPhys.Table.Rows(0).Item("MIDDLENAME"), String).Trim.Length > 0 Then
                    rwCaption.Item("SUBTITLE2") = CType(dvPhys.Table.Rows(0).Item("FIRSTNAME"), String).Trim + " " + CType(dvPhys.Table.Rows(0).Item("MIDDLENAME"), String).Trim + " " + CType(dvPhys.Table.Rows(0).Item("LASTNAME"), String).Trim + " " + CType(dvPhys.Table.Rows(0).Item("TITLE"), String).Trim
                Else
                    rwCaption.Item("SUBTITLE2") = CType(dvPhys.Table.Rows(0).Item("FIRSTNAME"), String).Trim + " " + CType(dvPhys.Table.Rows(0).Item("LASTNAME"), String).Trim + " " + CType(dvPhys.Table.Rows(0).Item("TITLE"), String).Trim
                End If
            Else
                rwCaption.Item("SUBTITLE2") = ""
            End If
            rwCaption.Item("SUBTITLE3") = Params.InsuranceName
            rwCaption.Item("ID") = 1
            Tables("CAPTION").Rows.Add(rwCaption)

            Dim dtTotals As Totals = CalcTotals(dvData)
            Dim rwTotals As DataRow = Tables("TOTALS").NewRow()
            rwTotals.Item("CHARGE") = dtTotals.nCharge
            rwTotals.Item("AMOUNT") = dtTotals.nAmount
            rwTotals.Item("ID") = 1
            Tables("TOTALS").Rows.Add(rwTotals)

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Private Function CreateTables() As Boolean
        Dim dtCAPTION As New DataTable("CAPTION")
        dtCAPTION.Columns.Add("PRINTDATE")
        dtCAPTION.Columns.Add("COMPANY")
        dtCAPTION.Columns.Add("TITLE")
        dtCAPTION.Columns.Add("SUBTITLE1")
        dtCAPTION.Columns.Add("SUBTITLE2")
        dtCAPTION.Columns.Add("SUBTITLE3")
        dtCAPTION.Columns.Add("ID")
        Dim dtDATA As New DataTable("DATA")
        dtDATA.Columns.Add("ID")
        dtDATA.Columns.Add("DATE")
        dtDATA.Columns.Add("DOS")
        dtDATA.Columns.Add("PAN")
        dtDATA.Columns.Add("PATIENT")
        dtDATA.Columns.Add("TYPE")
        dtDATA.Columns.Add("CHARGE")
        dtDATA.Columns.Add("AMOUNT")
        Dim dtTOTALS As New DataTable("TOTALS")
        dtTOTALS.Columns.Add("ID")
        dtTOTALS.Columns.Add("CHARGE")
        dtTOTALS.Columns.Add("AMOUNT")
        Tables.Add(dtCAPTION)
        Tables.Add(dtDATA)
        Tables.Add(dtTOTALS)
    End Function

    Private Function GetCode(ByRef dv As DataView, ByRef id As Integer) As String
        Dim res As String = ""
        For Each rw As DataRow In dv.Table.Rows
            If CType(rw.Item("ID"), Integer) = id Then
                res = rw.Item("CODE")
                Exit For
            End If
        Next
        Return res
    End Function

    Private Function CalcTotals(ByRef dvTotals As DataView) As Totals
        Dim seenClaims As New System.Collections.Generic.HashSet(Of Integer)
        Dim res As New Totals With {
            .nAmount = 0,
            .nCharge = 0
        }
        For Each rw As DataRow In dvTotals.Table.Rows
            res.nAmount += CType(rw.Item("AMOUNT"), Decimal)
            If seenClaims.Add(CType(rw.Item("IDCLAIMS"), Integer)) Then
                res.nCharge += CType(rw.Item("TOTALCHARG"), Decimal)
            End If
        Next
        dvTotals.Dispose()
        Return res
    End Function

    Private Class Totals
        Public nAmount, nCharge As Decimal
        Public Sub New()
            nAmount = 0
            nCharge = 0
        End Sub
    End Class

End Class
