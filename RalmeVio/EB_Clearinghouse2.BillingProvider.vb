' Builds the billing-provider part of an X12-style claim export. Load reads the provider row and
' fills the HL, NM1, N3 and N4 segments, plus optional REF segments. It also decides which
' identifier NM1 carries and then loads one InsuredData child for each claim row. Write must run
' after Load. It numbers the HL from the shared nHLSectionCount counter, stores that number in
' nParentHLID, and writes the segments in a fixed order, with the insured children last.
Imports RalmeVio.Utilities
Imports System.Web.UI.WebControls
Imports System.Math
Imports System.Web
Imports System.Drawing.Imaging

Partial Public Class EB_Clearinghouse2

    Partial Public Class BillingProvider

        Public Sub Load(IdProvider As Integer, typeIndex As Integer, dvClaims As DataView, IdInsur As Integer)

            Dim drProv As DataRow = DM.Phys.GetRowById2(IdProvider)
            Dim sTaxonomySSplt As String = CStr(drProv("TAXONOMY")).Trim()

            If sTaxonomySSplt <> "" And 1 = 0 Then
                oTaxonomy_PRV = New Section_PRV(MyParent, "oTaxonomy_PRV", sTaxonomySSplt)
                oTaxonomy_PRV.sectionLocation = TaxonomyLocation.BillingProviderSection
            End If

            ' Level code 20 with an empty parent ID makes this the top HL of its hierarchy. Its
            ' own ID is not set here but assigned in Write.
            Me.oBillingProviderSys_HL = New Section_HL(MyParent, "oBillingProviderSys_HL")

            Me.oBillingProviderSys_HL.cLevelCode = "20"
            Me.oBillingProviderSys_HL.cParentID = ""
            Me.oBillingProviderSys_HL.lIsChild = True

            '2010
            Me.oBillingProviderData_NM1 = New Section_NM1(MyParent, "oBillingProviderData_NM1")

            Me.oBillingProviderData_NM1.nType = EntityIdentifierCode.BillingProvider

            If Not drProv Is Nothing Then
                Me.oBillingProviderData_NM1.cLastName = CStr(drProv("LASTNAME")).Trim()
                Me.oBillingProviderData_NM1.cFirstName = CStr(drProv("FIRSTNAME")).Trim()
                Me.oBillingProviderData_NM1.cMiddleName = CStr(drProv("MIDDLENAME")).Trim()
                Me.oBillingProviderData_NM1.cID = CStr(drProv("TAXID")).Trim()

                Me.oBillingProviderData_NM1.Name33 = CStr(drProv("NAME33")).Trim()

                Me.oBillingProviderData_NM1.IdEnity = CInt(drProv("IDENITY"))

                ' Each insurer-specific NPI fills the other when only one is set. For example,
                ' ProvBillNPIInsur "" and ProvNPIInsur "X" both end up "X". When both are empty,
                ' nothing changes and the row's NPIs are tried below.
                If Me.oBillingProviderData_NM1.ProvBillNPIInsur = "" Then
                    If Me.oBillingProviderData_NM1.ProvNPIInsur <> "" Then
                        Me.oBillingProviderData_NM1.ProvBillNPIInsur = Me.oBillingProviderData_NM1.ProvNPIInsur
                    End If
                Else
                    If Me.oBillingProviderData_NM1.ProvNPIInsur = "" Then
                        Me.oBillingProviderData_NM1.ProvNPIInsur = Me.oBillingProviderData_NM1.ProvBillNPIInsur
                    End If
                End If

                ' This SSN or EIN qualifier goes with TAXID in cID, and the NPI choice below may
                ' override it.
                If CBool(drProv("TAXISSSN")) = True Then
                    Me.oBillingProviderData_NM1.nCodeID = CodeID.BillingProviderSSN
                Else
                    Me.oBillingProviderData_NM1.nCodeID = CodeID.BillingProviderEIN
                End If

                Dim sProvNPIGr As String
                ' BILLNPI is used when filled, otherwise PROVNPI.
                If CStr(drProv("BILLNPI")).Trim() <> "" Then
                    sProvNPIGr = CStr(drProv("BILLNPI")).Trim()
                Else
                    sProvNPIGr = CStr(drProv("PROVNPI")).Trim()
                End If

                ' With no insurer-specific NPI, the row's NPI (BILLNPI first) replaces the tax ID
                ' and cID is cleared. When the row has no NPI either, NM1 keeps the SSN/EIN
                ' qualifier and TAXID. Otherwise an insurer NPI code is chosen and cID is likewise
                ' cleared.
                If Me.oBillingProviderData_NM1.ProvNPIInsur = "" Then
                    If sProvNPIGr <> "" Then
                        Me.oBillingProviderData_NM1.nCodeID = CodeID.IsNPICode
                        Me.oBillingProviderData_NM1.NPICode = sProvNPIGr
                        Me.oBillingProviderData_NM1.cID = ""
                    End If
                Else
                    If Me.oBillingProviderData_NM1.ProvBillNPIInsur = "" Then
                        Me.oBillingProviderData_NM1.nCodeID = CodeID.ProvNPIInsur ''The Provider griping hs NPI only, but Insur Co has no the same NPI
                        Me.oBillingProviderData_NM1.cID = ""
                    Else
                        Me.oBillingProviderData_NM1.nCodeID = CodeID.ProvBillNPIInsur ''The Provider with NPI exists, so SSN/EIN must be not used any more
                        Me.oBillingProviderData_NM1.cID = ""
                    End If
                End If

                Me.oBillingProviderAddress_N3 = New Section_N3(MyParent, "oBillingProviderAddress_N3")

                Me.oBillingProviderAddress_N3.cAddress1 = CStr(drProv("ADDRESS1")).Trim()
                Me.oBillingProviderAddress_N3.cAddress2 = CStr(drProv("ADDRESS2")).Trim()

                Me.oBillingProviderAddress2_N4 = New Section_N4(MyParent, "oBillingProviderAddress2_N4")

                Me.oBillingProviderAddress2_N4.cCity = CStr(drProv("CITY")).Trim()

                Me.oBillingProviderAddress2_N4.cZipCode = CStr(drProv("ZIP")).Trim()
                Me.oBillingProviderAddress2_N4.cZipExt = CStr(drProv("ZIPEXT")).Trim()

                ' The state code comes from a lookup by IDSTATE. When no state row is found, the
                ' N4 state is left empty rather than failing.
                Dim rowstate = DM.States.GetRowById2(CInt(drProv("IDSTATE")))
                If Not rowstate Is Nothing Then
                    Me.oBillingProviderAddress2_N4.cState = CStr(rowstate("CODE")).Trim()
                Else
                    Me.oBillingProviderAddress2_N4.cState = ""
                End If
            End If

            'Superviser
            If CStr(drProv("TAXID")).Trim() <> "" Then
                Me.oSuperviser = New Section(MyParent, "oSuperviser")

                ' The tax ID is still sent as its own REF segment, SY for an SSN and EI for an
                ' EIN, even when NM1 carries an NPI instead.
                If CBool(drProv("TAXISSSN")) = True Then
                    Me.oSuperviser.Value.Add("REF*SY*" & CStr(drProv("TAXID")).Trim() & "~")
                Else
                    Me.oSuperviser.Value.Add("REF*EI*" & CStr(drProv("TAXID")).Trim() & "~")
                End If
            End If
            MyParent.FirstClaimProviderCodeXX = "1C"
            ' The qualifier segment comes from the parent by key. Write emits it only when this
            ' returns something.
            Ref1JQualifier = MyParent.GetRef1JQualifier("Ref1JQualifier")
            If Not drProv Is Nothing Then
                'SiteId
                If CStr(drProv("SITEID")).Trim() <> "" Then
                    ' A REF*G5 segment is added only when SITEID is non-blank.
                    Me.SiteId = New Section(MyParent, "SiteId")

                    Me.SiteId.Value.Add("REF*G5*" & CStr(drProv("SITEID")).Trim() & "~")
                End If
            End If

            Dim n As Integer = 0
            Dim nIdClaims As Integer = 0
            ' The array is sized to the claim view, one slot per row. An empty view gives a
            ' zero-length array, so Write then emits no insured loops.
            Me.aInsuredData = New InsuredData(dvClaims.Count - 1) {}
            For i As Integer = 0 To dvClaims.Count - 1
                nIdClaims = CInt(dvClaims(i)("IDCLAIMS"))
                n = CInt(dvClaims(i)("IDPATIENT"))
                Me.aInsuredData(i) = New InsuredData(MyParent, "aInsuredData(" & i.ToString() & ")")
                ' The counter is passed as text at Load time, before Write has incremented it for
                ' this provider's HL.
                Me.aInsuredData(i).Load(n, nIdClaims, typeIndex, nHLSectionCount.ToString(), IdInsur)
            Next
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            If Not Me.oBillingProviderSys_HL Is Nothing Then
                ' The counter is shared across providers, so HL IDs run in write order. For
                ' example, if it is 3 here, this HL gets ID 4 and nParentHLID becomes 4 before the
                ' insured children are written.
                nHLSectionCount = nHLSectionCount + 1
                Me.oBillingProviderSys_HL.cID = nHLSectionCount.ToString()
                Me.oBillingProviderSys_HL.Write(EW)
                nParentHLID = nHLSectionCount
            End If
            If Not Me.oTaxonomy_PRV Is Nothing Then Me.oTaxonomy_PRV.Write(EW)

            ' Unlike the optional segments, these three have no Nothing check. Load creates them
            ' only when the provider row exists.
            Me.oBillingProviderData_NM1.Write(EW)
            Me.oBillingProviderAddress_N3.Write(EW)
            Me.oBillingProviderAddress2_N4.Write(EW)
            If Not Me.oSuperviser Is Nothing Then Me.oSuperviser.Write(EW)
            If Not Me.InsurGroup Is Nothing Then Me.InsurGroup.Write(EW)
            If Not Me.Ref1JQualifier Is Nothing Then Me.Ref1JQualifier.Write(EW)
            If Not Me.SiteId Is Nothing Then Me.SiteId.Write(EW)
            ' Insured loops come last, in the order of the claim view.
            For Each o In Me.aInsuredData
                o.Write(EW)
            Next
        End Sub
    End Class

End Class
