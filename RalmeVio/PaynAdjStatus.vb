''' <summary>
''' Holds flags, totals, ids and date ranges that other code fills while going through payment,
''' billing, adjustment, refund, copay and deductible records, and later reads back as one status
''' summary. The Boolean, id and amount fields are plain public storage with no logic here. The
''' SaveDate methods are the only behavior, and each one widens a single first/last date pair to
''' cover every date passed to it. The date #1/1/1900# marks a value as unset, both for those pairs
''' and for incoming dates. A pair therefore keeps that value until a real date arrives, and callers
''' may invoke the methods in any order and any number of times.
''' </summary>
Public Class PaynAdjStatus
    Public Is_PAYMENT_1 As Boolean = False
    Public Is_BILLED_2 As Boolean = False
    Public Is_ADJUSTMENTS_3 As Boolean = False
    Public Is_REFUND_4 As Boolean = False
    Public Is_COPAY_5 As Boolean = False
    Public Is_DEDUCTIBLE_6 As Boolean = False

    Public Is_DOCUMENT_7 As Boolean = False
    Public Is_REASSIGN_8 As Boolean = False

    Public Is_PRIMARY_1 As Boolean = False
    Public Is_SECONDARY_2 As Boolean = False
    Public Is_TERTIARY_5 As Boolean = False
    Public Is_INDEPENDENT_6 As Boolean = False
    Public Is_PATIENT_3 As Boolean = False
    Public Is_LAWYER_4 As Boolean = False

    Public Is_PAYMENT_PRIMARY_11 As Boolean = False
    Public Is_PAYMENT_SECONDARY_12 As Boolean = False
    Public Is_PAYMENT_TERTIARY_15 As Boolean = False
    Public Is_PAYMENT_INDEPENDENT_16 As Boolean = False
    Public Is_PAYMENT_PATIENT_13 As Boolean = False
    Public Is_PAYMENT_LAWYER_14 As Boolean = False
    ''' <summary>
    ''' This pair starts at the unset marker and is moved only by SaveDate_PAYMENT, so reading it
    ''' before any real payment date was saved returns #1/1/1900#.
    ''' </summary>
    Public d_PAYMENT_FIRST As Date = #1/1/1900#
    Public d_PAYMENT_LAST As Date = #1/1/1900#

    Public Is_BILLED_PRIMARY_21 As Boolean = False
    Public Is_BILLED_SECONDARY_22 As Boolean = False
    Public Is_BILLED_TERTIARY_25 As Boolean = False
    Public Is_BILLED_INDEPENDENT_26 As Boolean = False
    Public Is_BILLED_PATIENT_23 As Boolean = False
    Public Is_BILLED_LAWYER_24 As Boolean = False

    ''' <summary>
    ''' This is the overall billed pair, followed by one pair per party. Each pair has its own
    ''' SaveDate_BILLED method, and no method touches another pair.
    ''' </summary>
    Public d_BILLED_FIRST As Date = #1/1/1900#
    Public d_BILLED_LAST As Date = #1/1/1900#
    Public d_BILLED_SECONDARY_FIRST As Date = #1/1/1900#
    Public d_BILLED_SECONDARY_LAST As Date = #1/1/1900#
    Public d_BILLED_TERTIARY_FIRST As Date = #1/1/1900#
    Public d_BILLED_TERTIARY_LAST As Date = #1/1/1900#
    Public d_BILLED_INDEPENDENT_FIRST As Date = #1/1/1900#
    Public d_BILLED_INDEPENDENT_LAST As Date = #1/1/1900#
    Public d_BILLED_PATIENT_FIRST As Date = #1/1/1900#
    Public d_BILLED_PATIENT_LAST As Date = #1/1/1900#
    Public d_BILLED_LAWYER_FIRST As Date = #1/1/1900#
    Public d_BILLED_LAWYER_LAST As Date = #1/1/1900#

    Public Is_ADJUSTMENTS_PRIMARY_31 As Boolean = False
    Public Is_ADJUSTMENTS_SECONDARY_32 As Boolean = False
    Public Is_ADJUSTMENTS_TERTIARY_35 As Boolean = False
    Public Is_ADJUSTMENTS_INDEPENDENT_36 As Boolean = False
    Public Is_ADJUSTMENTS_PATIENT_33 As Boolean = False
    Public Is_ADJUSTMENTS_LAWYER_34 As Boolean = False

    Public Is_REFUND_PRIMARY_41 As Boolean = False
    Public Is_REFUND_SECONDARY_42 As Boolean = False
    Public Is_REFUND_TERTIARY_45 As Boolean = False
    Public Is_REFUND_INDEPENDENT_46 As Boolean = False
    Public Is_REFUND_PATIENT_43 As Boolean = False
    Public Is_REFUND_LAWYER_44 As Boolean = False

    Public Is_COPAY_PRIMARY_51 As Boolean = False
    Public Is_COPAY_SECONDARY_52 As Boolean = False
    Public Is_COPAY_TERTIARY_55 As Boolean = False
    Public Is_COPAY_INDEPENDENT_56 As Boolean = False
    Public Is_COPAY_PATIENT_53 As Boolean = False
    Public Is_COPAY_LAWYER_54 As Boolean = False
    Public d_COPAY_FIRST As Date = #1/1/1900#
    Public d_COPAY_LAST As Date = #1/1/1900#

    Public Is_DEDUCTIBLE_PRIMARY_61 As Boolean = False
    Public Is_DEDUCTIBLE_SECONDARY_62 As Boolean = False
    Public Is_DEDUCTIBLE_TERTIARY_65 As Boolean = False
    Public Is_DEDUCTIBLE_INDEPENDENT_66 As Boolean = False
    Public Is_DEDUCTIBLE_PATIENT_63 As Boolean = False
    Public Is_DEDUCTIBLE_LAWYER_64 As Boolean = False

    ''' <summary>
    ''' Both ids start at C_ID_INVALID so readers can tell that no id has been assigned yet. Nothing
    ''' in this class changes them.
    ''' </summary>
    Public n_LastPayer_Id As Integer = C_ID_INVALID
    Public n_LastBilled_Id As Integer = C_ID_INVALID

    Public IsLast_BILLED_PRIMARY_21 As Boolean = False
    Public IsLast_BILLED_SECONDARY_22 As Boolean = False
    Public IsLast_BILLED_TERTIARY_25 As Boolean = False
    Public IsLast_BILLED_INDEPENDENT_26 As Boolean = False
    Public IsLast_BILLED_PATIENT_23 As Boolean = False
    Public IsLast_BILLED_LAWYER_24 As Boolean = False

    ''' <summary>
    ''' This class never sets this field, so callers decide when it becomes True.
    ''' </summary>
    Public IsAnyRecord As Boolean = False

    ''' <summary>
    ''' It has no initializer, so it starts at the Integer default of 0.
    ''' </summary>
    Public LastTransactionType As Integer
    ''' <summary>
    ''' This class does not keep the count in step with ar_BILLED_PATIENT. Both lists are created
    ''' empty with each instance, so they are never Nothing unless a caller replaces them.
    ''' </summary>
    Public n_BILLED_PATIENT_COUNT As Integer = 0
    Public ar_BILLED_PATIENT As New ArrayList
    Public ar_BILLED_INTEREST_RATE As New ArrayList

    ''' <summary>
    ''' These running amounts start at zero, and only callers add to them.
    ''' </summary>
    Public n_PaidAmount As Decimal = 0
    Public n_AdjAmount As Decimal = 0
    Public n_RefundAmount As Decimal = 0

    Public IsLast_REASSING_PRIMARY_81 As Boolean = False
    Public IsLast_REASSING_SECONDARY_82 As Boolean = False
    Public IsLast_REASSING_TERTIARY_86 As Boolean = False
    Public IsLast_REASSING_INDEPENDENT_87 As Boolean = False
    Public IsLast_REASSING_PATIENT_83 As Boolean = False
    Public IsLast_REASSING_LAWYER_84 As Boolean = False

    ''' <summary>
    ''' The marker date is rejected first so it can never become a bound. The first real date fills
    ''' both ends because each is still the marker, and later dates only push a bound outward.
    ''' Example: saving day 5, then day 2, then day 9 leaves FIRST at day 2 and LAST at day 9, and a
    ''' later day 4 changes neither.
    ''' </summary>
    Public Sub SaveDate_PAYMENT(dDate As Date)
        If dDate = #1/1/1900# Then Exit Sub
        If d_PAYMENT_FIRST = #1/1/1900# Then d_PAYMENT_FIRST = dDate
        If dDate < d_PAYMENT_FIRST Then d_PAYMENT_FIRST = dDate

        ' The upper bound is filled and widened on its own check, independent of what happened to
        ' FIRST above.
        If d_PAYMENT_LAST = #1/1/1900# Then d_PAYMENT_LAST = dDate
        If dDate > d_PAYMENT_LAST Then d_PAYMENT_LAST = dDate
    End Sub
    ''' <summary>
    ''' This uses the same rule for the overall billed range. It does not call the per-party
    ''' methods, so a caller that wants both ranges updated must call both.
    ''' </summary>
    Public Sub SaveDate_BILLED(dDate As Date)
        If dDate = #1/1/1900# Then Exit Sub
        If d_BILLED_FIRST = #1/1/1900# Then d_BILLED_FIRST = dDate
        If dDate < d_BILLED_FIRST Then d_BILLED_FIRST = dDate

        If d_BILLED_LAST = #1/1/1900# Then d_BILLED_LAST = dDate
        If dDate > d_BILLED_LAST Then d_BILLED_LAST = dDate
    End Sub
    ''' <summary>
    ''' The secondary, tertiary, independent, patient and lawyer methods repeat the same guard, fill
    ''' and widen steps, each on its own pair of fields.
    ''' </summary>
    Public Sub SaveDate_BILLED_SECONDARY(dDate As Date)
        If dDate = #1/1/1900# Then Exit Sub
        If d_BILLED_SECONDARY_FIRST = #1/1/1900# Then d_BILLED_SECONDARY_FIRST = dDate
        If dDate < d_BILLED_SECONDARY_FIRST Then d_BILLED_SECONDARY_FIRST = dDate

        If d_BILLED_SECONDARY_LAST = #1/1/1900# Then d_BILLED_SECONDARY_LAST = dDate
        If dDate > d_BILLED_SECONDARY_LAST Then d_BILLED_SECONDARY_LAST = dDate
    End Sub
    Public Sub SaveDate_BILLED_TERTIARY(dDate As Date)
        If dDate = #1/1/1900# Then Exit Sub
        If d_BILLED_TERTIARY_FIRST = #1/1/1900# Then d_BILLED_TERTIARY_FIRST = dDate
        If dDate < d_BILLED_TERTIARY_FIRST Then d_BILLED_TERTIARY_FIRST = dDate

        If d_BILLED_TERTIARY_LAST = #1/1/1900# Then d_BILLED_TERTIARY_LAST = dDate
        If dDate > d_BILLED_TERTIARY_LAST Then d_BILLED_TERTIARY_LAST = dDate
    End Sub
    Public Sub SaveDate_BILLED_INDEPENDENT(dDate As Date)
        If dDate = #1/1/1900# Then Exit Sub
        If d_BILLED_INDEPENDENT_FIRST = #1/1/1900# Then d_BILLED_INDEPENDENT_FIRST = dDate
        If dDate < d_BILLED_INDEPENDENT_FIRST Then d_BILLED_INDEPENDENT_FIRST = dDate

        If d_BILLED_INDEPENDENT_LAST = #1/1/1900# Then d_BILLED_INDEPENDENT_LAST = dDate
        If dDate > d_BILLED_INDEPENDENT_LAST Then d_BILLED_INDEPENDENT_LAST = dDate
    End Sub
    Public Sub SaveDate_BILLED_PATIENT(dDate As Date)
        If dDate = #1/1/1900# Then Exit Sub
        If d_BILLED_PATIENT_FIRST = #1/1/1900# Then d_BILLED_PATIENT_FIRST = dDate
        If dDate < d_BILLED_PATIENT_FIRST Then d_BILLED_PATIENT_FIRST = dDate

        If d_BILLED_PATIENT_LAST = #1/1/1900# Then d_BILLED_PATIENT_LAST = dDate
        If dDate > d_BILLED_PATIENT_LAST Then d_BILLED_PATIENT_LAST = dDate
    End Sub
    Public Sub SaveDate_BILLED_LAWYER(dDate As Date)
        If dDate = #1/1/1900# Then Exit Sub
        If d_BILLED_LAWYER_FIRST = #1/1/1900# Then d_BILLED_LAWYER_FIRST = dDate
        If dDate < d_BILLED_LAWYER_FIRST Then d_BILLED_LAWYER_FIRST = dDate

        If d_BILLED_LAWYER_LAST = #1/1/1900# Then d_BILLED_LAWYER_LAST = dDate
        If dDate > d_BILLED_LAWYER_LAST Then d_BILLED_LAWYER_LAST = dDate
    End Sub
    ''' <summary>
    ''' The copay range follows the same rules. A real date earlier than the marker is still
    ''' accepted and stored like any other date.
    ''' </summary>
    Public Sub SaveDate_COPAY(dDate As Date)
        If dDate = #1/1/1900# Then Exit Sub
        If d_COPAY_FIRST = #1/1/1900# Then d_COPAY_FIRST = dDate
        If dDate < d_COPAY_FIRST Then d_COPAY_FIRST = dDate

        If d_COPAY_LAST = #1/1/1900# Then d_COPAY_LAST = dDate
        If dDate > d_COPAY_LAST Then d_COPAY_LAST = dDate
    End Sub
End Class
