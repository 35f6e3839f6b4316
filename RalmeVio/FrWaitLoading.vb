''' <summary>
''' A small fixed-size loading window with a progress bar. The constructor sets the title, size and
''' layout. Callers then report progress through SetProgress, which caps values at 100 and repaints
''' at once so updates show during long work.
''' </summary>
Public Class FrWaitLoading
    Inherits System.Windows.Forms.Form

#Region "   Inherited stuff (don't touch)"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FormNew()
    End Sub
#End Region

#Region "   Form Code"
    Public Sub FormNew()
        Me.Text = String.Format("Loading {0}", C_MED)
        SetSize(330, 122)
        RePos()
    End Sub

    Public Sub SetProgress(ByVal nProgress As Integer)
        ' Only the upper bound is capped here.
        If nProgress > 100 Then nProgress = 100
        PbLoading.Value = nProgress
        PbLoading.Refresh()
        Me.Refresh()
    End Sub

#End Region

    Public Sub RePos()
        SpBox1.Left = 5
        SpBox1.Top = 5
        SpBox1.Width = ClientSize.Width - 10
        SpBox1.Height = ClientSize.Height - 10

        ' Sits 10 pixels above the bottom; with the box inset 5 and the bar at 15 with width box
        ' minus 20, the bar keeps a 10-pixel margin inside the box on both sides.
        PbLoading.Top = ClientSize.Height - PbLoading.Height - 10
        PbLoading.Left = 15
        PbLoading.Width = SpBox1.Width - 20
    End Sub

    Public Sub SetSize(ByVal nWidth As Integer, ByVal nHeight As Integer)
        Me.Width = nWidth
        Me.Height = nHeight
        Me.MinimumSize = New Size(0, 0)
        Me.MaximumSize = New Size(9999, 9999)
    End Sub

End Class
