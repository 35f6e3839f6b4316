Public Class FrClaimScrubManage
    Inherits bsFormRf

    Private billType As Integer

    Public nIdClaim As Integer

    ''' <summary>
    ''' nIdClaim is set before FormNew so that FormNew can use it.
    ''' </summary>
    Public Sub New(ByVal nIdClaim As Integer)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.nIdClaim = nIdClaim
        FormNew()
    End Sub

    Private Sub FormNew()

    End Sub


    Private Sub SetControls()

    End Sub

End Class
