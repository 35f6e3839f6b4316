''' <summary>
''' A dialog that loads one fee schedule row by id, shows its name, provider, insurance and five
''' rates, and writes them back to that row on Save. Each constructor sets the id and mode, then
''' calls FormNew, which gets the row from DM.Fee.GetRowAddById, fills the controls, subscribes to
''' SysInfo data changes and applies SetControls. SetControls decides which rate boxes and buttons
''' are enabled from the chosen insurance, the LC_AnesthesiaMinutes flag and the ENSETUP right, and
''' it runs again whenever the insurance changes. Rate captions come from SI and are refreshed on
''' insurance changes and on SysInfo changes. The subscription is removed when the form's handle is
''' destroyed.
''' </summary>
Public Class FrFeeEdit

#Region "Variables"
    Private rwFee As DataRow

    Private CurID As Integer
    Private Mode As Integer


#End Region

#Region "Events"
    ''' <summary>
    ''' CurID and Mode keep their default of zero before FormNew reads them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.FormNew()

    End Sub

    Public Sub New(ByVal lcCurId As Integer)
        MyBase.New()
        Me.CurID = lcCurId
        ' An id of 0 selects new mode and any other id selects edit mode. In FormNew, the mode
        ' only changes the window title.
        If lcCurId = 0 Then
            Me.Mode = C_NEW
        Else
            Me.Mode = C_EDIT
        End If

        ' CurID and Mode are set before FormNew runs because FormNew reads both.
        Me.InitializeComponent()
        Me.FormNew()

    End Sub

    Private Sub FormNew()


        CmInsurance.ReloadData()

        CmProvider.ReloadData()

        If Me.Mode = C_NEW Then
            Me.Text = "Edit New Fee Schedules"
        Else
            Me.Text = "Edit Fee Schedules"
        End If



        Me.rwFee = DM.Fee.GetRowAddById(Me.CurID)
        ' When no row comes back, the controls keep their designer values and no SysInfo handler
        ' is attached.
        If Me.rwFee IsNot Nothing Then
            Me.LoadRateLabels()

            FillTxText(Me.TxName, Me.rwFee("NAME"))

            ' If assigning CmInsurance.Value raises ValueChanged, SetControls and LoadRateLabels
            ' run here as well, before the rates are filled.
            Me.CmProvider.Value = CInt(Me.rwFee("IDPROVIDER"))
            Me.CmInsurance.Value = CInt(Me.rwFee("IDINSUR"))

            FillDecimalValue(Me.TxRate1, Me.rwFee("RATE1"))
            FillDecimalValue(Me.TxRate2, Me.rwFee("RATE2"))
            FillDecimalValue(Me.TxRate3, Me.rwFee("RATE3"))
            FillDecimalValue(Me.TxRate4, Me.rwFee("RATE4"))
            FillDecimalValue(Me.TxRate5, Me.rwFee("RATE5"))

            AddHandler DM.SysInfo.DataChanged, AddressOf Me.SysInfoChanged

            ' Set before SetControls, which turns the warning off again where Save is disabled.
            Me.WarnOnDataChanged = True
            Me.SetControls()

            ' Cleared last so the values filled in by code above do not count as user edits.
            Me.IsDataChanged = False

        End If

    End Sub


    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        Me.CmProvider.Focus()
    End Sub

    Private Sub SetControls()

        ' An insurance above zero but different from C_ID_DEFAULT enables only Rate1.
        ' C_ID_DEFAULT, or an insurance of zero or less, enables all five rates.
        If Me.CmInsurance.Value > 0 Then
            If Me.CmInsurance.Value = C_ID_DEFAULT Then
                Me.TxRate1.Enabled = True
                Me.TxRate2.Enabled = True
                Me.TxRate3.Enabled = True
                Me.TxRate4.Enabled = True
                Me.TxRate5.Enabled = True
            Else
                Me.TxRate1.Enabled = True
                Me.TxRate2.Enabled = False
                Me.TxRate3.Enabled = False
                Me.TxRate4.Enabled = False
                Me.TxRate5.Enabled = False
            End If
        Else
            Me.TxRate1.Enabled = True
            Me.TxRate2.Enabled = True
            Me.TxRate3.Enabled = True
            Me.TxRate4.Enabled = True
            Me.TxRate5.Enabled = True
        End If

        ' Without ENSETUP access, Save and every field except the insurance combo are disabled.
        ' The insurance combo stays enabled in both branches.
        If LC_AnesthesiaMinutes Then
            If Not SC.GetRight("ENSETUP").CanAccess Then

                Me.BtSave.Enabled = False
                Me.TxName.Enabled = False
                Me.TxRate1.Enabled = False
                Me.TxRate2.Enabled = False
                Me.TxRate3.Enabled = False
                Me.TxRate4.Enabled = False
                Me.TxRate5.Enabled = False
                Me.CmProvider.Enabled = False

            End If
        Else
            ' When LC_AnesthesiaMinutes is off, Save is disabled and the unsaved-change warning is
            ' turned off whatever the user's rights.
            Me.WarnOnDataChanged = False

            Me.BtSave.Enabled = False
            If Not SC.GetRight("ENSETUP").CanAccess Then

                Me.TxName.Enabled = False
                Me.TxRate1.Enabled = False
                Me.TxRate2.Enabled = False
                Me.TxRate3.Enabled = False
                Me.TxRate4.Enabled = False
                Me.TxRate5.Enabled = False
                Me.CmProvider.Enabled = False

            End If
        End If


    End Sub

#End Region

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click

        ' Nothing is saved unless an insurance above C_ID_EMPTY is chosen. Otherwise focus moves
        ' to the insurance box.
        If Me.CmInsurance.Value > C_ID_EMPTY Then


            Me.rwFee("NAME") = Me.TxName.Text
            Me.rwFee("RATE1") = Me.TxRate1.Value
            Me.rwFee("RATE2") = Me.TxRate2.Value
            Me.rwFee("RATE3") = Me.TxRate3.Value
            Me.rwFee("RATE4") = Me.TxRate4.Value
            Me.rwFee("RATE5") = Me.TxRate5.Value
            Me.rwFee("IDPROVIDER") = Me.CmProvider.Value
            Me.rwFee("IDINSUR") = Me.CmInsurance.Value

            DM.Fee.SaveRowById(Me.rwFee, Me.CurID)


            ' Cleared after saving so the unsaved-change warning does not fire on Close.
            Me.IsDataChanged = False
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else

            Me.CmInsurance.Focus()

        End If
    End Sub

    Private Sub LoadRateLabels()

        Me.LbRate1.Text = GetRateFieldName(SI.Rate1, 1)
        Me.LbRate2.Text = GetRateFieldName(SI.Rate2, 2)
        Me.LbRate3.Text = GetRateFieldName(SI.Rate3, 3)
        Me.LbRate4.Text = GetRateFieldName(SI.Rate4, 4)
        Me.LbRate5.Text = GetRateFieldName(SI.Rate5, 5)

    End Sub

    ''' <summary>
    ''' A blank or whitespace-only name falls back to a numbered caption: sName "  " with nIndex 3
    ''' gives "Rate 3". Otherwise the trimmed name is returned.
    ''' </summary>
    Private Function GetRateFieldName(ByVal sName As String, ByVal nIndex As Integer) As String

        If sName.Trim().Length > 0 Then
            Return sName.Trim()
        Else
            Return "Rate " + nIndex.ToString()
        End If

    End Function


    Private Sub CmInsurance_ValueChanged() Handles CmInsurance.ValueChanged


        ' Re-evaluates which rate boxes are enabled for the new insurance, then refreshes the
        ' captions.
        Me.SetControls()
        Me.LoadRateLabels()

    End Sub

    ''' <summary>
    ''' Ignores the change type and row id and reloads all five captions from SI.
    ''' </summary>
    Public Sub SysInfoChanged(ByVal type As bsDbfDataset.DataChangeType, ByVal rowid As Integer)
        Me.LoadRateLabels()
    End Sub

    Private Sub Form_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed

        ' Detaches the handler added in FormNew so DM.SysInfo stops calling into this destroyed
        ' form.
        RemoveHandler DM.SysInfo.DataChanged, AddressOf Me.SysInfoChanged

    End Sub
End Class
