' Stands in for the MerchantWARE retail card service (TXRetail.asmx) that RalmeVio's
' MerchantWARE.TXRetail proxy calls. It is a billing service: this stand-in never charges a card.
' It answers every operation of the proxy's contract with a declined status, so nothing is ever
' approved, and keeps no record.

Imports System.Xml.Linq

Public Module MerchantWare

    Public ReadOnly Ns As XNamespace = "http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail"

    ' The operations of the TXRetail contract (RalmeVio/MerchantWARE/TXRetail.vb).
    Private ReadOnly Operations As String() = {"IssueSwipedSale", "IssueEncryptedSale", "IssueKeyedSale",
        "IssueSwipedRefund", "IssueEncryptedRefund", "IssueKeyedRefund", "IssueVoid", "IssueBatch", "IssueKeyedForce",
        "IssueSwipedLevel2Sale", "IssueEncryptedLevel2Sale", "IssueKeyedLevel2Sale", "ApplyTip", "IssueDebitSale",
        "IssueKeyedPreAuth", "IssueSwipedPreAuth", "IssueEncryptedPreAuth", "IssuePostAuth",
        "IssueKeyedEBTFoodStampSale", "IssueSwipedEBTFoodStampSale", "IssueKeyedEBTFoodStampRefund",
        "IssueSwipedEBTFoodStampRefund", "IssueKeyedEBTCashBenefitSale", "IssueSwipedEBTCashBenefitSale",
        "IssueKeyedEBTBalanceCheck", "IssueSwipedEBTBalanceCheck"}

    Public Const Declined As String = "DECLINED;local stand-in: card payments are not processed"

    Public Function Answer(body As String) As Soap.Reply
        Dim op As XElement = Soap.Operation(body)
        If op Is Nothing OrElse op.Name.Namespace <> Ns OrElse Not Operations.Contains(op.Name.LocalName) Then
            Return Soap.Fault("Client", "Unknown operation.")
        End If
        Dim name As String = op.Name.LocalName
        Return Soap.Ok(New XElement(Ns + (name & "Response"),
            New XElement(Ns + (name & "Result"),
                New XElement(Ns + "ApprovalStatus", Declined),
                New XElement(Ns + "Amount", Soap.Child(op, "strAmount")),
                New XElement(Ns + "ReferenceID", ""),
                New XElement(Ns + "AuthCode", ""))))
    End Function

End Module
