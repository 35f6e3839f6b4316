Option Explicit On

Public Class FrClaimSuppInfo

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        FormNew()

    End Sub


    Public Sub FormNew()
        ' Both lists are filled here, before the dialog is shown.
        CmPWKAttachmentReportType.ReloadData()
        CmPWKTransmissionType.ReloadData()
    End Sub


End Class
