''' <summary>
''' Shows a read-only summary of one patient: the id, name, PAN, balance and three grids of the
''' patient's claims, claim transactions, and payments and adjustments. Both constructors end in
''' FormNew, which calls LoadData and binds the grids only if it succeeds, then lays out controls
''' and calls Main.WaitDelete. The transaction and payment queries take rows whose IDCLAIMS belong
''' to the patient's claims. Layout is redone on each resize, and the grid bindings are cleared when
''' the window handle is destroyed.
''' </summary>
Public Class FrPatInfo
    Inherits bsFormRf
    ''' <summary>
    ''' Stays 0 when the parameterless constructor is used, so LoadData reports Er001:0 and the
    ''' grids stay unbound.
    ''' </summary>
    Private IdPatient As Int32 = 0
    Dim rwPatient1 As DataRow
    Dim rwPatient2 As DataRow
    Dim dvClaims As DataView
    Dim dvTransact As DataView
    Dim dvPaynAdj As DataView
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        FormNew()
    End Sub
    Public Sub New(ByVal nIdPatient As Int32)

        ' Must be set before FormNew runs, because FormNew loads data for this id during
        ' construction.
        IdPatient = nIdPatient

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        FormNew()
    End Sub

    Private Sub FormNew()
        Me.DoubleBuffered = True
        If LoadData() Then
            GridInit()
        End If
        RePos()
        Main.WaitDelete()
    End Sub

    Private Sub FormShown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        TxId.Focus()
    End Sub

    Private Sub BtCloseClick(sender As Object, e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub
    ''' <summary>
    ''' Works from the form's current size; for a form 800 wide and 600 high, the three grids become
    ''' 780 wide and the close button sits at left 710, top 525.
    ''' </summary>
    Public Overrides Sub RePos()
        BtClose.Left = Me.Width - 90
        BtClose.Top = Me.Height - 75
        GrClaims.Width = Me.Width - 20
        GrTransact.Width = Me.Width - 20
        GrPaynAdj.Width = Me.Width - 20
    End Sub


    Private Function LoadData() As Boolean
        ' Ids below 1 stop loading before any query runs and make FormNew skip GridInit.
        If IdPatient < 1 Then
            Main.mse("Er001:" & IdPatient.ToString())
            Return False
        End If
        rwPatient1 = Main.DM.Patient.GetRowById1(IdPatient)
        rwPatient2 = Main.DM.Patient.GetRowById2(IdPatient)
        TxId.Text = IdPatient.ToString()
        TxName.Text = Main.DM.Patient.GetFullName(rwPatient1)
        TxPAN.Text = rwPatient1("PAN").ToString()
        TxBalance.Text = rwPatient2("BALANCE").ToString()
        dvClaims = Main.DM.GetData("select " & _
                                "ID,FILEDATE,DOS,HOSPFROM,HOSPTO,MININUNITS,MINUTCHARG,TOTALCHARG,BALANCE,PATPORT,STATSHOW,EPROCESSED,PAID,PROCESSED,ISNOTBILL,ANESFROM,ANESTO,CHARGES1,CHARGES2,CURRILLNES,FIRSTDATE,IDCLACON,IDFACILITY,IDSTATE,LASTSEEN,LOCALUSE2,MEDCODE,ORIGREF,OUTSIDELAB,UNFROM,UNTO,IDBILLTYPE,IDADMHR,IDADMTYPE " & _
                                        "from CLAIMS where IDPATIENT=" & IdPatient.ToString() & " order by FILEDATE ")
        dvTransact = Main.DM.GetData("select " & _
                               "ID,IDCLAIMS,SERVFROM,SERVTO,UNITSCHARG,UNITSDAYS,EMG,FAMILYPLAN,IDDIAGNOS,IDDIAGNOS2,IDDIAGNOS3,IDDIAGNOS4,IDMODIF1,IDMODIF2,IDMODIF3,IDMODIF4,IDPROCCODE,IDSERVPL " & _
                                        "from TRANSACT where IDCLAIMS in (select ID from CLAIMS where IDPATIENT=" & IdPatient.ToString() & ") order by IDCLAIMS,SERVFROM ")
        ' space(1) gives a one-character PNBTYPES column that the loop below overwrites with
        ' readable type names.
        dvPaynAdj = Main.DM.GetData("select " & _
                               "ID,IDCLAIMS,PNBDATE,space(1) as PNBTYPES,PNBTYPE,PNBTYPE2,REFUND,AMOUNT,ISDETAILS,SUMDET1,SUMDET2,SUMDET3,SUMDET4,SUMDET5,SUMDET6,CHECKNO,IDPAYTYPE " & _
                                    "from PAYNADJ where IDCLAIMS in (select ID from CLAIMS where IDPATIENT=" & IdPatient.ToString() & ") order by IDCLAIMS,PNBDATE ")
        Dim drv As DataRow
        ' Walks every row of the underlying table, not just the rows the view exposes, and joins
        ' the PNBTYPE and PNBTYPE2 names with a space.
        For Each drv In dvPaynAdj.Table.Rows
            drv("PNBTYPES") = Main.GetPnbTypeName(drv("PNBTYPE")) & " " & Main.GetPnbType2Name(drv("PNBTYPE2"))
        Next
        Return True
    End Function

    Private Sub GridInit()
        GrClaims.DataSource = dvClaims
        GrClaims.ReadOnly = True
        GrTransact.DataSource = dvTransact
        GrTransact.ReadOnly = True
        GrPaynAdj.DataSource = dvPaynAdj
        GrPaynAdj.ReadOnly = True
    End Sub

    Private Sub FormHandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        GrPat1.DataSource = Nothing
        GrPat2.DataSource = Nothing
        GrClaims.DataSource = Nothing
        GrTransact.DataSource = Nothing
        GrPaynAdj.DataSource = Nothing
    End Sub

End Class
