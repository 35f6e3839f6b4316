Partial Class FrPatPaynAdj
    Inherits bsFormRf

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPatPaynAdj))
        Me.BtBatch = New RalmeVio.bsBtBatch()
        Me.BtDiag = New RalmeVio.bsBtDiag()
        Me.Lb3 = New RalmeVio.BsLabel()
        Me.Lb2 = New RalmeVio.BsLabel()
        Me.Lb1 = New RalmeVio.BsLabel()
        Me.LbBalance = New RalmeVio.BsLabel()
        Me.TxGrid1Balance = New RalmeVio.bsTextbox()
        Me.TxGrid1PatPortion = New RalmeVio.bsTextbox()
        Me.LbDOB = New RalmeVio.BsLabel()
        Me.LbName = New RalmeVio.BsLabel()
        Me.LbPatPortion = New RalmeVio.BsLabel()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.LbPan = New RalmeVio.BsLabel()
        Me.BtEdit = New RalmeVio.bsBtEdit()
        Me.BtDelete = New RalmeVio.bsBtDelete()
        Me.ChIsPrnNote = New System.Windows.Forms.CheckBox()
        Me.TxNote = New RalmeVio.bsTextbox()
        Me.BsLabel8 = New RalmeVio.BsLabel()
        Me.BtReceipt = New RalmeVio.BtPrint()
        Me.BsLabel9 = New RalmeVio.BsLabel()
        Me.CmPMType = New RalmeVio.spCmbPayTypes()
        Me.BtSaveAdj = New RalmeVio.bsBtSaveAdj()
        Me.LbNotBill = New RalmeVio.BsLabel()
        Me.BsLabel10 = New RalmeVio.BsLabel()
        Me.CmCoPay = New RalmeVio.spCmbCoPay()
        Me.ChDetails = New System.Windows.Forms.CheckBox()
        Me.BsLabel11 = New RalmeVio.BsLabel()
        Me.CmType = New RalmeVio.spCmbPayNBillType3()
        Me.LbType = New RalmeVio.BsLabel()
        Me.LbTransaction = New RalmeVio.BsLabel()
        Me.LbPayee = New RalmeVio.BsLabel()
        Me.LbDate = New RalmeVio.BsLabel()
        Me.TxAmountDue = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.CmPayer = New RalmeVio.spCmbPayNBillType2()
        Me.CmTransaction = New RalmeVio.spCmbPayNBillType()
        Me.TxAmount = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Grid1 = New RalmeVio.bsMultilineDataGrid()
        Me.DataGridTableStyle142 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle140 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle138 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle136 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle134 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle132 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle130 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle128 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle126 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle124 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle122 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle120 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle118 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle116 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle114 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle112 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle110 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle108 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle106 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle104 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle102 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle100 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle98 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle96 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle94 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle92 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle90 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle88 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle86 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle84 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle82 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle80 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle78 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle76 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle74 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle72 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle70 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle68 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle64 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle60 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle56 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle52 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle48 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle44 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle40 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle36 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle32 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle28 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle24 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle20 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle16 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle12 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle8 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle4 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle67 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle65 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle63 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle61 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle59 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle57 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle55 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle53 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle51 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle49 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle47 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle45 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle43 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle41 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle39 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle37 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle35 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle33 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle31 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle29 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle27 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle25 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle23 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle21 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle19 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle17 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle15 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle13 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle11 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle9 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle7 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle5 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.BsLabel5 = New RalmeVio.BsLabel()
        Me.CmCheck = New System.Windows.Forms.ComboBox()
        Me.LbEPayment = New RalmeVio.BsLabel()
        Me.BtCreditCard = New RalmeVio.bsBtCreditCard(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BsLabel6 = New RalmeVio.BsLabel()
        Me.LbRendProv = New RalmeVio.BsLabel()
        Me.Grid2 = New RalmeVio.bsDataGrid()
        Me.DataGridTableStyle143 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle141 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle139 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle137 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle135 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle133 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle131 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle129 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle127 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle125 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle123 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle121 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle119 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle117 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle115 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle113 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle111 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle109 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle107 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle105 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle103 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle101 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle99 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle97 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle95 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle93 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle91 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle89 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle87 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle85 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle83 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle81 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle79 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle77 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle75 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle73 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle71 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle69 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle66 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle62 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle58 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle54 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle50 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle46 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle42 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle38 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle34 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle30 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle26 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle22 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle18 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle14 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle10 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle6 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.TxGrid2Balance = New RalmeVio.bsTextbox()
        Me.LbDOS = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.TxGrid2PatPortion = New RalmeVio.bsTextbox()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.BsLabel7 = New RalmeVio.BsLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.BsLabel15 = New RalmeVio.BsLabel()
        Me.TxDeductible = New RalmeVio.bsTextbox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.BsLabel14 = New RalmeVio.BsLabel()
        Me.BsLabel13 = New RalmeVio.BsLabel()
        Me.BsLabel12 = New RalmeVio.BsLabel()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.FlowLayoutPaynadj = New RalmeVio.spFlowLayoutPaynadj()
        Me.BtAdd = New RalmeVio.bsBtAdd()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxPatientResponsibility = New RalmeVio.bsMask.bsDecimalTextBox()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtBatch
        '
        Me.BtBatch.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtBatch.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBatch.Hint = ""
        Me.BtBatch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBatch.Location = New System.Drawing.Point(290, 470)
        Me.BtBatch.Name = "BtBatch"
        Me.BtBatch.Size = New System.Drawing.Size(90, 25)
        Me.BtBatch.TabIndex = 54
        Me.BtBatch.Text = "&Batch"
        Me.BtBatch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDiag
        '
        Me.BtDiag.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtDiag.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDiag.ForeColor = System.Drawing.Color.Red
        Me.BtDiag.Hint = ""
        Me.BtDiag.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDiag.Location = New System.Drawing.Point(2, 6)
        Me.BtDiag.Name = "BtDiag"
        Me.BtDiag.Size = New System.Drawing.Size(15, 15)
        Me.BtDiag.TabIndex = 0
        Me.BtDiag.TabStop = False
        Me.BtDiag.Text = "~"
        Me.BtDiag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtDiag.Visible = False
        '
        'Lb3
        '
        Me.Lb3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb3.Location = New System.Drawing.Point(7, 66)
        Me.Lb3.Name = "Lb3"
        Me.Lb3.Size = New System.Drawing.Size(40, 20)
        Me.Lb3.TabIndex = 0
        Me.Lb3.Text = "DOB"
        Me.Lb3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lb2
        '
        Me.Lb2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb2.Location = New System.Drawing.Point(7, 40)
        Me.Lb2.Name = "Lb2"
        Me.Lb2.Size = New System.Drawing.Size(45, 20)
        Me.Lb2.TabIndex = 0
        Me.Lb2.Text = "Name"
        Me.Lb2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lb1
        '
        Me.Lb1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb1.Location = New System.Drawing.Point(7, 16)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(40, 20)
        Me.Lb1.TabIndex = 0
        Me.Lb1.Text = "PAN"
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbBalance
        '
        Me.LbBalance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbBalance.Location = New System.Drawing.Point(248, 42)
        Me.LbBalance.Name = "LbBalance"
        Me.LbBalance.Size = New System.Drawing.Size(97, 20)
        Me.LbBalance.TabIndex = 0
        Me.LbBalance.Text = "Balance"
        Me.LbBalance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxGrid1Balance
        '
        Me.TxGrid1Balance.IsGreenEmptyAlways = False
        Me.TxGrid1Balance.IsMandatory = False
        Me.TxGrid1Balance.Location = New System.Drawing.Point(351, 41)
        Me.TxGrid1Balance.Name = "TxGrid1Balance"
        Me.TxGrid1Balance.ReadOnly = True
        Me.TxGrid1Balance.Size = New System.Drawing.Size(117, 25)
        Me.TxGrid1Balance.TabIndex = 0
        Me.TxGrid1Balance.TabStop = False
        Me.TxGrid1Balance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxGrid1PatPortion
        '
        Me.TxGrid1PatPortion.IsGreenEmptyAlways = False
        Me.TxGrid1PatPortion.IsMandatory = False
        Me.TxGrid1PatPortion.Location = New System.Drawing.Point(351, 67)
        Me.TxGrid1PatPortion.Name = "TxGrid1PatPortion"
        Me.TxGrid1PatPortion.ReadOnly = True
        Me.TxGrid1PatPortion.Size = New System.Drawing.Size(117, 25)
        Me.TxGrid1PatPortion.TabIndex = 0
        Me.TxGrid1PatPortion.TabStop = False
        Me.TxGrid1PatPortion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LbDOB
        '
        Me.LbDOB.BackColor = System.Drawing.Color.Transparent
        Me.LbDOB.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbDOB.Location = New System.Drawing.Point(52, 66)
        Me.LbDOB.Name = "LbDOB"
        Me.LbDOB.Size = New System.Drawing.Size(140, 20)
        Me.LbDOB.TabIndex = 0
        Me.LbDOB.Text = "LbDOB"
        Me.LbDOB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbName
        '
        Me.LbName.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbName.Location = New System.Drawing.Point(52, 40)
        Me.LbName.Name = "LbName"
        Me.LbName.Size = New System.Drawing.Size(214, 20)
        Me.LbName.TabIndex = 0
        Me.LbName.Text = "LbName"
        Me.LbName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbPatPortion
        '
        Me.LbPatPortion.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPatPortion.Location = New System.Drawing.Point(162, 66)
        Me.LbPatPortion.Name = "LbPatPortion"
        Me.LbPatPortion.Size = New System.Drawing.Size(183, 20)
        Me.LbPatPortion.TabIndex = 0
        Me.LbPatPortion.Text = "Patient Responsibility (Total)"
        Me.LbPatPortion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(845, 470)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 42
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbPan
        '
        Me.LbPan.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPan.Location = New System.Drawing.Point(52, 16)
        Me.LbPan.Name = "LbPan"
        Me.LbPan.Size = New System.Drawing.Size(176, 20)
        Me.LbPan.TabIndex = 0
        Me.LbPan.Text = "LbPAN"
        Me.LbPan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtEdit
        '
        Me.BtEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEdit.Hint = ""
        Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEdit.Location = New System.Drawing.Point(100, 470)
        Me.BtEdit.Name = "BtEdit"
        Me.BtEdit.Size = New System.Drawing.Size(90, 25)
        Me.BtEdit.TabIndex = 52
        Me.BtEdit.Text = "&Edit"
        Me.BtEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDelete
        '
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(195, 470)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 53
        Me.BtDelete.Text = "&Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChIsPrnNote
        '
        Me.ChIsPrnNote.BackColor = System.Drawing.Color.Transparent
        Me.ChIsPrnNote.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ChIsPrnNote.Location = New System.Drawing.Point(61, 45)
        Me.ChIsPrnNote.Name = "ChIsPrnNote"
        Me.ChIsPrnNote.Size = New System.Drawing.Size(200, 20)
        Me.ChIsPrnNote.TabIndex = 8
        Me.ChIsPrnNote.Text = "&Print note on patient's statement"
        Me.ChIsPrnNote.UseVisualStyleBackColor = False
        '
        'TxNote
        '
        Me.TxNote.IsGreenEmptyAlways = False
        Me.TxNote.IsMandatory = False
        Me.TxNote.Location = New System.Drawing.Point(55, 20)
        Me.TxNote.MaxLength = 144
        Me.TxNote.Name = "TxNote"
        Me.TxNote.Size = New System.Drawing.Size(375, 25)
        Me.TxNote.TabIndex = 7
        '
        'BsLabel8
        '
        Me.BsLabel8.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel8.Location = New System.Drawing.Point(9, 22)
        Me.BsLabel8.Name = "BsLabel8"
        Me.BsLabel8.Size = New System.Drawing.Size(50, 20)
        Me.BsLabel8.TabIndex = 0
        Me.BsLabel8.Text = "Note:"
        Me.BsLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtReceipt
        '
        Me.BtReceipt.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtReceipt.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtReceipt.Hint = ""
        Me.BtReceipt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtReceipt.Location = New System.Drawing.Point(590, 470)
        Me.BtReceipt.Name = "BtReceipt"
        Me.BtReceipt.Size = New System.Drawing.Size(90, 25)
        Me.BtReceipt.TabIndex = 94
        Me.BtReceipt.Text = "Receipt"
        Me.BtReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel9
        '
        Me.BsLabel9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel9.Location = New System.Drawing.Point(7, 86)
        Me.BsLabel9.Name = "BsLabel9"
        Me.BsLabel9.Size = New System.Drawing.Size(60, 20)
        Me.BsLabel9.TabIndex = 0
        Me.BsLabel9.Text = "Pay Type:"
        Me.BsLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmPMType
        '
        Me.CmPMType.AllowAddItem = False
        Me.CmPMType.AllowAllProviders = False
        Me.CmPMType.AllowDrop = True
        Me.CmPMType.AllowEditItem = False
        Me.CmPMType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPMType.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CmPMType.IntegralHeight = False
        Me.CmPMType.IsGreenEmptyAlways = False
        Me.CmPMType.IsMandatory = False
        Me.CmPMType.Location = New System.Drawing.Point(66, 87)
        Me.CmPMType.Name = "CmPMType"
        Me.CmPMType.Size = New System.Drawing.Size(138, 23)
        Me.CmPMType.TabIndex = 5
        '
        'BtSaveAdj
        '
        Me.BtSaveAdj.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSaveAdj.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSaveAdj.Hint = ""
        Me.BtSaveAdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSaveAdj.Location = New System.Drawing.Point(495, 470)
        Me.BtSaveAdj.Name = "BtSaveAdj"
        Me.BtSaveAdj.Size = New System.Drawing.Size(90, 25)
        Me.BtSaveAdj.TabIndex = 37
        Me.BtSaveAdj.Text = "  Save && &Adj"
        Me.BtSaveAdj.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbNotBill
        '
        Me.LbNotBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbNotBill.ForeColor = System.Drawing.Color.Red
        Me.LbNotBill.Location = New System.Drawing.Point(301, 0)
        Me.LbNotBill.Name = "LbNotBill"
        Me.LbNotBill.Size = New System.Drawing.Size(140, 20)
        Me.LbNotBill.TabIndex = 0
        Me.LbNotBill.Text = "**Do not bill Patient**"
        Me.LbNotBill.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbNotBill.Visible = False
        '
        'BsLabel10
        '
        Me.BsLabel10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel10.Location = New System.Drawing.Point(20, 62)
        Me.BsLabel10.Name = "BsLabel10"
        Me.BsLabel10.Size = New System.Drawing.Size(50, 20)
        Me.BsLabel10.TabIndex = 0
        Me.BsLabel10.Text = "Credit:"
        Me.BsLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmCoPay
        '
        Me.CmCoPay.AllowAddItem = False
        Me.CmCoPay.AllowAllProviders = False
        Me.CmCoPay.AllowDrop = True
        Me.CmCoPay.AllowEditItem = False
        Me.CmCoPay.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCoPay.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CmCoPay.IntegralHeight = False
        Me.CmCoPay.IsGreenEmptyAlways = False
        Me.CmCoPay.IsMandatory = False
        Me.CmCoPay.Location = New System.Drawing.Point(66, 63)
        Me.CmCoPay.Name = "CmCoPay"
        Me.CmCoPay.Size = New System.Drawing.Size(138, 23)
        Me.CmCoPay.TabIndex = 3
        '
        'ChDetails
        '
        Me.ChDetails.BackColor = System.Drawing.Color.Transparent
        Me.ChDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChDetails.Location = New System.Drawing.Point(344, 49)
        Me.ChDetails.Name = "ChDetails"
        Me.ChDetails.Size = New System.Drawing.Size(99, 15)
        Me.ChDetails.TabIndex = 9
        Me.ChDetails.Text = "&Edit Details"
        Me.ChDetails.UseVisualStyleBackColor = False
        '
        'BsLabel11
        '
        Me.BsLabel11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel11.Location = New System.Drawing.Point(231, 86)
        Me.BsLabel11.Name = "BsLabel11"
        Me.BsLabel11.Size = New System.Drawing.Size(50, 20)
        Me.BsLabel11.TabIndex = 0
        Me.BsLabel11.Text = "Check#"
        Me.BsLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmType
        '
        Me.CmType.AllowAddItem = True
        Me.CmType.AllowAllProviders = False
        Me.CmType.AllowDrop = True
        Me.CmType.AllowEditItem = False
        Me.CmType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmType.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CmType.IntegralHeight = False
        Me.CmType.IsGreenEmptyAlways = False
        Me.CmType.IsMandatory = False
        Me.CmType.Location = New System.Drawing.Point(289, 63)
        Me.CmType.Name = "CmType"
        Me.CmType.Size = New System.Drawing.Size(140, 23)
        Me.CmType.TabIndex = 4
        '
        'LbType
        '
        Me.LbType.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbType.Location = New System.Drawing.Point(245, 63)
        Me.LbType.Name = "LbType"
        Me.LbType.Size = New System.Drawing.Size(40, 20)
        Me.LbType.TabIndex = 0
        Me.LbType.Text = "Type:"
        Me.LbType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbTransaction
        '
        Me.LbTransaction.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbTransaction.Location = New System.Drawing.Point(210, 41)
        Me.LbTransaction.Name = "LbTransaction"
        Me.LbTransaction.Size = New System.Drawing.Size(75, 20)
        Me.LbTransaction.TabIndex = 0
        Me.LbTransaction.Text = "Transaction:"
        Me.LbTransaction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbPayee
        '
        Me.LbPayee.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPayee.Location = New System.Drawing.Point(21, 42)
        Me.LbPayee.Name = "LbPayee"
        Me.LbPayee.Size = New System.Drawing.Size(40, 20)
        Me.LbPayee.TabIndex = 0
        Me.LbPayee.Text = "Payer:"
        Me.LbPayee.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbDate
        '
        Me.LbDate.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbDate.Location = New System.Drawing.Point(21, 18)
        Me.LbDate.Name = "LbDate"
        Me.LbDate.Size = New System.Drawing.Size(40, 20)
        Me.LbDate.TabIndex = 0
        Me.LbDate.Text = "Date:"
        Me.LbDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxAmountDue
        '
        Me.TxAmountDue.ExcludeMaskFromValue = False
        Me.TxAmountDue.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxAmountDue.InputMask = "######0.00"
        Me.TxAmountDue.Location = New System.Drawing.Point(326, 180)
        Me.TxAmountDue.Name = "TxAmountDue"
        Me.TxAmountDue.ReadOnly = True
        Me.TxAmountDue.Size = New System.Drawing.Size(115, 27)
        Me.TxAmountDue.TabIndex = 0
        Me.TxAmountDue.TabStop = False
        Me.TxAmountDue.Text = "      0.00"
        Me.TxAmountDue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountDue.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(247, 184)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Amount Due"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxDate
        '
        Me.TxDate.ExcludeMaskFromValue = False
        Me.TxDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.TxDate.IsGreenEmptyAlways = False
        Me.TxDate.IsMandatory = False
        Me.TxDate.Location = New System.Drawing.Point(66, 15)
        Me.TxDate.Name = "TxDate"
        Me.TxDate.Size = New System.Drawing.Size(89, 23)
        Me.TxDate.TabIndex = 0
        Me.TxDate.Text = "04/17/2004"
        Me.TxDate.Value = New Date(2004, 4, 17, 0, 6, 26, 625)
        '
        'CmPayer
        '
        Me.CmPayer.AllowAddItem = False
        Me.CmPayer.AllowAllProviders = False
        Me.CmPayer.AllowDrop = True
        Me.CmPayer.AllowEditItem = False
        Me.CmPayer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPayer.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CmPayer.IntegralHeight = False
        Me.CmPayer.IsGreenEmptyAlways = False
        Me.CmPayer.IsMandatory = False
        Me.CmPayer.Location = New System.Drawing.Point(66, 39)
        Me.CmPayer.Name = "CmPayer"
        Me.CmPayer.Size = New System.Drawing.Size(138, 23)
        Me.CmPayer.TabIndex = 1
        '
        'CmTransaction
        '
        Me.CmTransaction.AllowAddItem = False
        Me.CmTransaction.AllowAllProviders = False
        Me.CmTransaction.AllowDrop = True
        Me.CmTransaction.AllowEditItem = False
        Me.CmTransaction.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmTransaction.DropDownHeight = 300
        Me.CmTransaction.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CmTransaction.IntegralHeight = False
        Me.CmTransaction.IsGreenEmptyAlways = False
        Me.CmTransaction.IsMandatory = False
        Me.CmTransaction.Location = New System.Drawing.Point(289, 38)
        Me.CmTransaction.Name = "CmTransaction"
        Me.CmTransaction.Size = New System.Drawing.Size(140, 23)
        Me.CmTransaction.TabIndex = 2
        '
        'TxAmount
        '
        Me.TxAmount.ExcludeMaskFromValue = False
        Me.TxAmount.Font = New System.Drawing.Font("Segoe UI Black", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxAmount.InputMask = "######0.00"
        Me.TxAmount.Location = New System.Drawing.Point(117, 182)
        Me.TxAmount.Name = "TxAmount"
        Me.TxAmount.Size = New System.Drawing.Size(116, 27)
        Me.TxAmount.TabIndex = 36
        Me.TxAmount.Text = "      0.00"
        Me.TxAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmount.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(63, 186)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Amount"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Grid1
        '
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.CaptionVisible = False
        Me.Grid1.DataMember = ""
        Me.Grid1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(7, 96)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.Size = New System.Drawing.Size(460, 126)
        Me.Grid1.TabIndex = 1
        Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle142, Me.DataGridTableStyle140, Me.DataGridTableStyle138, Me.DataGridTableStyle136, Me.DataGridTableStyle134, Me.DataGridTableStyle132, Me.DataGridTableStyle130, Me.DataGridTableStyle128, Me.DataGridTableStyle126, Me.DataGridTableStyle124, Me.DataGridTableStyle122, Me.DataGridTableStyle120, Me.DataGridTableStyle118, Me.DataGridTableStyle116, Me.DataGridTableStyle114, Me.DataGridTableStyle112, Me.DataGridTableStyle110, Me.DataGridTableStyle108, Me.DataGridTableStyle106, Me.DataGridTableStyle104, Me.DataGridTableStyle102, Me.DataGridTableStyle100, Me.DataGridTableStyle98, Me.DataGridTableStyle96, Me.DataGridTableStyle94, Me.DataGridTableStyle92, Me.DataGridTableStyle90, Me.DataGridTableStyle88, Me.DataGridTableStyle86, Me.DataGridTableStyle84, Me.DataGridTableStyle82, Me.DataGridTableStyle80, Me.DataGridTableStyle78, Me.DataGridTableStyle76, Me.DataGridTableStyle74, Me.DataGridTableStyle72, Me.DataGridTableStyle70, Me.DataGridTableStyle68, Me.DataGridTableStyle64, Me.DataGridTableStyle60, Me.DataGridTableStyle56, Me.DataGridTableStyle52, Me.DataGridTableStyle48, Me.DataGridTableStyle44, Me.DataGridTableStyle40, Me.DataGridTableStyle36, Me.DataGridTableStyle32, Me.DataGridTableStyle28, Me.DataGridTableStyle24, Me.DataGridTableStyle20, Me.DataGridTableStyle16, Me.DataGridTableStyle12, Me.DataGridTableStyle8, Me.DataGridTableStyle4, Me.DataGridTableStyle67, Me.DataGridTableStyle65, Me.DataGridTableStyle63, Me.DataGridTableStyle61, Me.DataGridTableStyle59, Me.DataGridTableStyle57, Me.DataGridTableStyle55, Me.DataGridTableStyle53, Me.DataGridTableStyle51, Me.DataGridTableStyle49, Me.DataGridTableStyle47, Me.DataGridTableStyle45, Me.DataGridTableStyle43, Me.DataGridTableStyle41, Me.DataGridTableStyle39, Me.DataGridTableStyle37, Me.DataGridTableStyle35, Me.DataGridTableStyle33, Me.DataGridTableStyle31, Me.DataGridTableStyle29, Me.DataGridTableStyle27, Me.DataGridTableStyle25, Me.DataGridTableStyle23, Me.DataGridTableStyle21, Me.DataGridTableStyle19, Me.DataGridTableStyle17, Me.DataGridTableStyle15, Me.DataGridTableStyle13, Me.DataGridTableStyle11, Me.DataGridTableStyle9, Me.DataGridTableStyle7, Me.DataGridTableStyle5, Me.DataGridTableStyle3})
        Me.Grid1.TopRowIndex = -1
        '
        'DataGridTableStyle142
        '
        Me.DataGridTableStyle142.DataGrid = Me.Grid1
        Me.DataGridTableStyle142.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle142.RowHeadersVisible = False
        '
        'DataGridTableStyle140
        '
        Me.DataGridTableStyle140.DataGrid = Me.Grid1
        Me.DataGridTableStyle140.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle140.RowHeadersVisible = False
        '
        'DataGridTableStyle138
        '
        Me.DataGridTableStyle138.DataGrid = Me.Grid1
        Me.DataGridTableStyle138.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle138.RowHeadersVisible = False
        '
        'DataGridTableStyle136
        '
        Me.DataGridTableStyle136.DataGrid = Me.Grid1
        Me.DataGridTableStyle136.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle136.RowHeadersVisible = False
        '
        'DataGridTableStyle134
        '
        Me.DataGridTableStyle134.DataGrid = Me.Grid1
        Me.DataGridTableStyle134.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle134.RowHeadersVisible = False
        '
        'DataGridTableStyle132
        '
        Me.DataGridTableStyle132.DataGrid = Me.Grid1
        Me.DataGridTableStyle132.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle132.RowHeadersVisible = False
        '
        'DataGridTableStyle130
        '
        Me.DataGridTableStyle130.DataGrid = Me.Grid1
        Me.DataGridTableStyle130.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle130.RowHeadersVisible = False
        '
        'DataGridTableStyle128
        '
        Me.DataGridTableStyle128.DataGrid = Me.Grid1
        Me.DataGridTableStyle128.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle128.RowHeadersVisible = False
        '
        'DataGridTableStyle126
        '
        Me.DataGridTableStyle126.DataGrid = Me.Grid1
        Me.DataGridTableStyle126.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle126.RowHeadersVisible = False
        '
        'DataGridTableStyle124
        '
        Me.DataGridTableStyle124.DataGrid = Me.Grid1
        Me.DataGridTableStyle124.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle124.RowHeadersVisible = False
        '
        'DataGridTableStyle122
        '
        Me.DataGridTableStyle122.DataGrid = Me.Grid1
        Me.DataGridTableStyle122.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle122.RowHeadersVisible = False
        '
        'DataGridTableStyle120
        '
        Me.DataGridTableStyle120.DataGrid = Me.Grid1
        Me.DataGridTableStyle120.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle120.RowHeadersVisible = False
        '
        'DataGridTableStyle118
        '
        Me.DataGridTableStyle118.DataGrid = Me.Grid1
        Me.DataGridTableStyle118.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle118.RowHeadersVisible = False
        '
        'DataGridTableStyle116
        '
        Me.DataGridTableStyle116.DataGrid = Me.Grid1
        Me.DataGridTableStyle116.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle116.RowHeadersVisible = False
        '
        'DataGridTableStyle114
        '
        Me.DataGridTableStyle114.DataGrid = Me.Grid1
        Me.DataGridTableStyle114.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle114.RowHeadersVisible = False
        '
        'DataGridTableStyle112
        '
        Me.DataGridTableStyle112.DataGrid = Me.Grid1
        Me.DataGridTableStyle112.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle112.RowHeadersVisible = False
        '
        'DataGridTableStyle110
        '
        Me.DataGridTableStyle110.DataGrid = Me.Grid1
        Me.DataGridTableStyle110.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle110.RowHeadersVisible = False
        '
        'DataGridTableStyle108
        '
        Me.DataGridTableStyle108.DataGrid = Me.Grid1
        Me.DataGridTableStyle108.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle108.RowHeadersVisible = False
        '
        'DataGridTableStyle106
        '
        Me.DataGridTableStyle106.DataGrid = Me.Grid1
        Me.DataGridTableStyle106.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle106.RowHeadersVisible = False
        '
        'DataGridTableStyle104
        '
        Me.DataGridTableStyle104.DataGrid = Me.Grid1
        Me.DataGridTableStyle104.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle104.RowHeadersVisible = False
        '
        'DataGridTableStyle102
        '
        Me.DataGridTableStyle102.DataGrid = Me.Grid1
        Me.DataGridTableStyle102.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle102.RowHeadersVisible = False
        '
        'DataGridTableStyle100
        '
        Me.DataGridTableStyle100.DataGrid = Me.Grid1
        Me.DataGridTableStyle100.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle100.RowHeadersVisible = False
        '
        'DataGridTableStyle98
        '
        Me.DataGridTableStyle98.DataGrid = Me.Grid1
        Me.DataGridTableStyle98.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle98.RowHeadersVisible = False
        '
        'DataGridTableStyle96
        '
        Me.DataGridTableStyle96.DataGrid = Me.Grid1
        Me.DataGridTableStyle96.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle96.RowHeadersVisible = False
        '
        'DataGridTableStyle94
        '
        Me.DataGridTableStyle94.DataGrid = Me.Grid1
        Me.DataGridTableStyle94.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle94.RowHeadersVisible = False
        '
        'DataGridTableStyle92
        '
        Me.DataGridTableStyle92.DataGrid = Me.Grid1
        Me.DataGridTableStyle92.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle92.RowHeadersVisible = False
        '
        'DataGridTableStyle90
        '
        Me.DataGridTableStyle90.DataGrid = Me.Grid1
        Me.DataGridTableStyle90.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle90.RowHeadersVisible = False
        '
        'DataGridTableStyle88
        '
        Me.DataGridTableStyle88.DataGrid = Me.Grid1
        Me.DataGridTableStyle88.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle88.RowHeadersVisible = False
        '
        'DataGridTableStyle86
        '
        Me.DataGridTableStyle86.DataGrid = Me.Grid1
        Me.DataGridTableStyle86.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle86.RowHeadersVisible = False
        '
        'DataGridTableStyle84
        '
        Me.DataGridTableStyle84.DataGrid = Me.Grid1
        Me.DataGridTableStyle84.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle84.RowHeadersVisible = False
        '
        'DataGridTableStyle82
        '
        Me.DataGridTableStyle82.DataGrid = Me.Grid1
        Me.DataGridTableStyle82.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle82.RowHeadersVisible = False
        '
        'DataGridTableStyle80
        '
        Me.DataGridTableStyle80.DataGrid = Me.Grid1
        Me.DataGridTableStyle80.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle80.RowHeadersVisible = False
        '
        'DataGridTableStyle78
        '
        Me.DataGridTableStyle78.DataGrid = Me.Grid1
        Me.DataGridTableStyle78.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle78.RowHeadersVisible = False
        '
        'DataGridTableStyle76
        '
        Me.DataGridTableStyle76.DataGrid = Me.Grid1
        Me.DataGridTableStyle76.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle76.RowHeadersVisible = False
        '
        'DataGridTableStyle74
        '
        Me.DataGridTableStyle74.DataGrid = Me.Grid1
        Me.DataGridTableStyle74.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle74.RowHeadersVisible = False
        '
        'DataGridTableStyle72
        '
        Me.DataGridTableStyle72.DataGrid = Me.Grid1
        Me.DataGridTableStyle72.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle72.RowHeadersVisible = False
        '
        'DataGridTableStyle70
        '
        Me.DataGridTableStyle70.DataGrid = Me.Grid1
        Me.DataGridTableStyle70.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle70.RowHeadersVisible = False
        '
        'DataGridTableStyle68
        '
        Me.DataGridTableStyle68.DataGrid = Me.Grid1
        Me.DataGridTableStyle68.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle68.RowHeadersVisible = False
        '
        'DataGridTableStyle64
        '
        Me.DataGridTableStyle64.DataGrid = Me.Grid1
        Me.DataGridTableStyle64.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle64.RowHeadersVisible = False
        '
        'DataGridTableStyle60
        '
        Me.DataGridTableStyle60.DataGrid = Me.Grid1
        Me.DataGridTableStyle60.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle60.RowHeadersVisible = False
        '
        'DataGridTableStyle56
        '
        Me.DataGridTableStyle56.DataGrid = Me.Grid1
        Me.DataGridTableStyle56.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle56.RowHeadersVisible = False
        '
        'DataGridTableStyle52
        '
        Me.DataGridTableStyle52.DataGrid = Me.Grid1
        Me.DataGridTableStyle52.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle52.RowHeadersVisible = False
        '
        'DataGridTableStyle48
        '
        Me.DataGridTableStyle48.DataGrid = Me.Grid1
        Me.DataGridTableStyle48.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle48.RowHeadersVisible = False
        '
        'DataGridTableStyle44
        '
        Me.DataGridTableStyle44.DataGrid = Me.Grid1
        Me.DataGridTableStyle44.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle44.RowHeadersVisible = False
        '
        'DataGridTableStyle40
        '
        Me.DataGridTableStyle40.DataGrid = Me.Grid1
        Me.DataGridTableStyle40.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle40.RowHeadersVisible = False
        '
        'DataGridTableStyle36
        '
        Me.DataGridTableStyle36.DataGrid = Me.Grid1
        Me.DataGridTableStyle36.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle36.RowHeadersVisible = False
        '
        'DataGridTableStyle32
        '
        Me.DataGridTableStyle32.DataGrid = Me.Grid1
        Me.DataGridTableStyle32.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle32.RowHeadersVisible = False
        '
        'DataGridTableStyle28
        '
        Me.DataGridTableStyle28.DataGrid = Me.Grid1
        Me.DataGridTableStyle28.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle28.RowHeadersVisible = False
        '
        'DataGridTableStyle24
        '
        Me.DataGridTableStyle24.DataGrid = Me.Grid1
        Me.DataGridTableStyle24.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle24.RowHeadersVisible = False
        '
        'DataGridTableStyle20
        '
        Me.DataGridTableStyle20.DataGrid = Me.Grid1
        Me.DataGridTableStyle20.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle20.RowHeadersVisible = False
        '
        'DataGridTableStyle16
        '
        Me.DataGridTableStyle16.DataGrid = Me.Grid1
        Me.DataGridTableStyle16.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle16.RowHeadersVisible = False
        '
        'DataGridTableStyle12
        '
        Me.DataGridTableStyle12.DataGrid = Me.Grid1
        Me.DataGridTableStyle12.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle12.RowHeadersVisible = False
        '
        'DataGridTableStyle8
        '
        Me.DataGridTableStyle8.DataGrid = Me.Grid1
        Me.DataGridTableStyle8.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle8.RowHeadersVisible = False
        '
        'DataGridTableStyle4
        '
        Me.DataGridTableStyle4.DataGrid = Me.Grid1
        Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle4.RowHeadersVisible = False
        '
        'DataGridTableStyle67
        '
        Me.DataGridTableStyle67.DataGrid = Me.Grid1
        Me.DataGridTableStyle67.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle67.RowHeadersVisible = False
        '
        'DataGridTableStyle65
        '
        Me.DataGridTableStyle65.DataGrid = Me.Grid1
        Me.DataGridTableStyle65.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle65.RowHeadersVisible = False
        '
        'DataGridTableStyle63
        '
        Me.DataGridTableStyle63.DataGrid = Me.Grid1
        Me.DataGridTableStyle63.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle63.RowHeadersVisible = False
        '
        'DataGridTableStyle61
        '
        Me.DataGridTableStyle61.DataGrid = Me.Grid1
        Me.DataGridTableStyle61.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle61.RowHeadersVisible = False
        '
        'DataGridTableStyle59
        '
        Me.DataGridTableStyle59.DataGrid = Me.Grid1
        Me.DataGridTableStyle59.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle59.RowHeadersVisible = False
        '
        'DataGridTableStyle57
        '
        Me.DataGridTableStyle57.DataGrid = Me.Grid1
        Me.DataGridTableStyle57.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle57.RowHeadersVisible = False
        '
        'DataGridTableStyle55
        '
        Me.DataGridTableStyle55.DataGrid = Me.Grid1
        Me.DataGridTableStyle55.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle55.RowHeadersVisible = False
        '
        'DataGridTableStyle53
        '
        Me.DataGridTableStyle53.DataGrid = Me.Grid1
        Me.DataGridTableStyle53.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle53.RowHeadersVisible = False
        '
        'DataGridTableStyle51
        '
        Me.DataGridTableStyle51.DataGrid = Me.Grid1
        Me.DataGridTableStyle51.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle51.RowHeadersVisible = False
        '
        'DataGridTableStyle49
        '
        Me.DataGridTableStyle49.DataGrid = Me.Grid1
        Me.DataGridTableStyle49.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle49.RowHeadersVisible = False
        '
        'DataGridTableStyle47
        '
        Me.DataGridTableStyle47.DataGrid = Me.Grid1
        Me.DataGridTableStyle47.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle47.RowHeadersVisible = False
        '
        'DataGridTableStyle45
        '
        Me.DataGridTableStyle45.DataGrid = Me.Grid1
        Me.DataGridTableStyle45.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle45.RowHeadersVisible = False
        '
        'DataGridTableStyle43
        '
        Me.DataGridTableStyle43.DataGrid = Me.Grid1
        Me.DataGridTableStyle43.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle43.RowHeadersVisible = False
        '
        'DataGridTableStyle41
        '
        Me.DataGridTableStyle41.DataGrid = Me.Grid1
        Me.DataGridTableStyle41.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle41.RowHeadersVisible = False
        '
        'DataGridTableStyle39
        '
        Me.DataGridTableStyle39.DataGrid = Me.Grid1
        Me.DataGridTableStyle39.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle39.RowHeadersVisible = False
        '
        'DataGridTableStyle37
        '
        Me.DataGridTableStyle37.DataGrid = Me.Grid1
        Me.DataGridTableStyle37.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle37.RowHeadersVisible = False
        '
        'DataGridTableStyle35
        '
        Me.DataGridTableStyle35.DataGrid = Me.Grid1
        Me.DataGridTableStyle35.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle35.RowHeadersVisible = False
        '
        'DataGridTableStyle33
        '
        Me.DataGridTableStyle33.DataGrid = Me.Grid1
        Me.DataGridTableStyle33.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle33.RowHeadersVisible = False
        '
        'DataGridTableStyle31
        '
        Me.DataGridTableStyle31.DataGrid = Me.Grid1
        Me.DataGridTableStyle31.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle31.RowHeadersVisible = False
        '
        'DataGridTableStyle29
        '
        Me.DataGridTableStyle29.DataGrid = Me.Grid1
        Me.DataGridTableStyle29.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle29.RowHeadersVisible = False
        '
        'DataGridTableStyle27
        '
        Me.DataGridTableStyle27.DataGrid = Me.Grid1
        Me.DataGridTableStyle27.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle27.RowHeadersVisible = False
        '
        'DataGridTableStyle25
        '
        Me.DataGridTableStyle25.DataGrid = Me.Grid1
        Me.DataGridTableStyle25.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle25.RowHeadersVisible = False
        '
        'DataGridTableStyle23
        '
        Me.DataGridTableStyle23.DataGrid = Me.Grid1
        Me.DataGridTableStyle23.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle23.RowHeadersVisible = False
        '
        'DataGridTableStyle21
        '
        Me.DataGridTableStyle21.DataGrid = Me.Grid1
        Me.DataGridTableStyle21.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle21.RowHeadersVisible = False
        '
        'DataGridTableStyle19
        '
        Me.DataGridTableStyle19.DataGrid = Me.Grid1
        Me.DataGridTableStyle19.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle19.RowHeadersVisible = False
        '
        'DataGridTableStyle17
        '
        Me.DataGridTableStyle17.DataGrid = Me.Grid1
        Me.DataGridTableStyle17.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle17.RowHeadersVisible = False
        '
        'DataGridTableStyle15
        '
        Me.DataGridTableStyle15.DataGrid = Me.Grid1
        Me.DataGridTableStyle15.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle15.RowHeadersVisible = False
        '
        'DataGridTableStyle13
        '
        Me.DataGridTableStyle13.DataGrid = Me.Grid1
        Me.DataGridTableStyle13.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle13.RowHeadersVisible = False
        '
        'DataGridTableStyle11
        '
        Me.DataGridTableStyle11.DataGrid = Me.Grid1
        Me.DataGridTableStyle11.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle11.RowHeadersVisible = False
        '
        'DataGridTableStyle9
        '
        Me.DataGridTableStyle9.DataGrid = Me.Grid1
        Me.DataGridTableStyle9.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle9.RowHeadersVisible = False
        '
        'DataGridTableStyle7
        '
        Me.DataGridTableStyle7.DataGrid = Me.Grid1
        Me.DataGridTableStyle7.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle7.RowHeadersVisible = False
        '
        'DataGridTableStyle5
        '
        Me.DataGridTableStyle5.DataGrid = Me.Grid1
        Me.DataGridTableStyle5.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle5.RowHeadersVisible = False
        '
        'DataGridTableStyle3
        '
        Me.DataGridTableStyle3.DataGrid = Me.Grid1
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.RowHeadersVisible = False
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = Me.Grid1
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.RowHeadersVisible = False
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(750, 470)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 41
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel5
        '
        Me.BsLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel5.ForeColor = System.Drawing.Color.DarkBlue
        Me.BsLabel5.Location = New System.Drawing.Point(1045, 51)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(55, 20)
        Me.BsLabel5.TabIndex = 0
        Me.BsLabel5.Text = " Details "
        Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmCheck
        '
        Me.CmCheck.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CmCheck.FormattingEnabled = True
        Me.CmCheck.Location = New System.Drawing.Point(289, 87)
        Me.CmCheck.Name = "CmCheck"
        Me.CmCheck.Size = New System.Drawing.Size(140, 21)
        Me.CmCheck.TabIndex = 6
        '
        'LbEPayment
        '
        Me.LbEPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbEPayment.ForeColor = System.Drawing.Color.Blue
        Me.LbEPayment.Location = New System.Drawing.Point(310, 6)
        Me.LbEPayment.Name = "LbEPayment"
        Me.LbEPayment.Size = New System.Drawing.Size(140, 20)
        Me.LbEPayment.TabIndex = 100
        Me.LbEPayment.Text = "**Electronic Payment**"
        Me.LbEPayment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbEPayment.Visible = False
        '
        'BtCreditCard
        '
        Me.BtCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCreditCard.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCreditCard.Hint = ""
        Me.BtCreditCard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCreditCard.Location = New System.Drawing.Point(494, 435)
        Me.BtCreditCard.Name = "BtCreditCard"
        Me.BtCreditCard.Size = New System.Drawing.Size(90, 25)
        Me.BtCreditCard.TabIndex = 101
        Me.BtCreditCard.Text = "Credit Card"
        Me.BtCreditCard.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.AliceBlue
        Me.GroupBox1.Controls.Add(Me.BsLabel6)
        Me.GroupBox1.Controls.Add(Me.LbRendProv)
        Me.GroupBox1.Controls.Add(Me.Grid2)
        Me.GroupBox1.Controls.Add(Me.TxGrid2Balance)
        Me.GroupBox1.Controls.Add(Me.LbDOS)
        Me.GroupBox1.Controls.Add(Me.BsLabel2)
        Me.GroupBox1.Controls.Add(Me.TxGrid2PatPortion)
        Me.GroupBox1.Controls.Add(Me.BsLabel3)
        Me.GroupBox1.Controls.Add(Me.BsLabel7)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(5, 242)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(474, 222)
        Me.GroupBox1.TabIndex = 102
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Transactions"
        '
        'BsLabel6
        '
        Me.BsLabel6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel6.Location = New System.Drawing.Point(7, 41)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(96, 20)
        Me.BsLabel6.TabIndex = 108
        Me.BsLabel6.Text = "Rendering Prov."
        Me.BsLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbRendProv
        '
        Me.LbRendProv.ForeColor = System.Drawing.Color.MediumBlue
        Me.LbRendProv.Location = New System.Drawing.Point(104, 41)
        Me.LbRendProv.Name = "LbRendProv"
        Me.LbRendProv.Size = New System.Drawing.Size(170, 20)
        Me.LbRendProv.TabIndex = 107
        Me.LbRendProv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Grid2
        '
        Me.Grid2.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid2.CaptionVisible = False
        Me.Grid2.DataMember = ""
        Me.Grid2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid2.Location = New System.Drawing.Point(5, 70)
        Me.Grid2.Name = "Grid2"
        Me.Grid2.ReadOnly = True
        Me.Grid2.Size = New System.Drawing.Size(460, 145)
        Me.Grid2.TabIndex = 106
        Me.Grid2.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle143, Me.DataGridTableStyle141, Me.DataGridTableStyle139, Me.DataGridTableStyle137, Me.DataGridTableStyle135, Me.DataGridTableStyle133, Me.DataGridTableStyle131, Me.DataGridTableStyle129, Me.DataGridTableStyle127, Me.DataGridTableStyle125, Me.DataGridTableStyle123, Me.DataGridTableStyle121, Me.DataGridTableStyle119, Me.DataGridTableStyle117, Me.DataGridTableStyle115, Me.DataGridTableStyle113, Me.DataGridTableStyle111, Me.DataGridTableStyle109, Me.DataGridTableStyle107, Me.DataGridTableStyle105, Me.DataGridTableStyle103, Me.DataGridTableStyle101, Me.DataGridTableStyle99, Me.DataGridTableStyle97, Me.DataGridTableStyle95, Me.DataGridTableStyle93, Me.DataGridTableStyle91, Me.DataGridTableStyle89, Me.DataGridTableStyle87, Me.DataGridTableStyle85, Me.DataGridTableStyle83, Me.DataGridTableStyle81, Me.DataGridTableStyle79, Me.DataGridTableStyle77, Me.DataGridTableStyle75, Me.DataGridTableStyle73, Me.DataGridTableStyle71, Me.DataGridTableStyle69, Me.DataGridTableStyle66, Me.DataGridTableStyle62, Me.DataGridTableStyle58, Me.DataGridTableStyle54, Me.DataGridTableStyle50, Me.DataGridTableStyle46, Me.DataGridTableStyle42, Me.DataGridTableStyle38, Me.DataGridTableStyle34, Me.DataGridTableStyle30, Me.DataGridTableStyle26, Me.DataGridTableStyle22, Me.DataGridTableStyle18, Me.DataGridTableStyle14, Me.DataGridTableStyle10, Me.DataGridTableStyle6, Me.DataGridTableStyle1})
        Me.Grid2.TopRowIndex = -1
        '
        'DataGridTableStyle143
        '
        Me.DataGridTableStyle143.DataGrid = Me.Grid2
        Me.DataGridTableStyle143.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle143.RowHeadersVisible = False
        '
        'DataGridTableStyle141
        '
        Me.DataGridTableStyle141.DataGrid = Me.Grid2
        Me.DataGridTableStyle141.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle141.RowHeadersVisible = False
        '
        'DataGridTableStyle139
        '
        Me.DataGridTableStyle139.DataGrid = Me.Grid2
        Me.DataGridTableStyle139.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle139.RowHeadersVisible = False
        '
        'DataGridTableStyle137
        '
        Me.DataGridTableStyle137.DataGrid = Me.Grid2
        Me.DataGridTableStyle137.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle137.RowHeadersVisible = False
        '
        'DataGridTableStyle135
        '
        Me.DataGridTableStyle135.DataGrid = Me.Grid2
        Me.DataGridTableStyle135.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle135.RowHeadersVisible = False
        '
        'DataGridTableStyle133
        '
        Me.DataGridTableStyle133.DataGrid = Me.Grid2
        Me.DataGridTableStyle133.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle133.RowHeadersVisible = False
        '
        'DataGridTableStyle131
        '
        Me.DataGridTableStyle131.DataGrid = Me.Grid2
        Me.DataGridTableStyle131.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle131.RowHeadersVisible = False
        '
        'DataGridTableStyle129
        '
        Me.DataGridTableStyle129.DataGrid = Me.Grid2
        Me.DataGridTableStyle129.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle129.RowHeadersVisible = False
        '
        'DataGridTableStyle127
        '
        Me.DataGridTableStyle127.DataGrid = Me.Grid2
        Me.DataGridTableStyle127.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle127.RowHeadersVisible = False
        '
        'DataGridTableStyle125
        '
        Me.DataGridTableStyle125.DataGrid = Me.Grid2
        Me.DataGridTableStyle125.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle125.RowHeadersVisible = False
        '
        'DataGridTableStyle123
        '
        Me.DataGridTableStyle123.DataGrid = Me.Grid2
        Me.DataGridTableStyle123.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle123.RowHeadersVisible = False
        '
        'DataGridTableStyle121
        '
        Me.DataGridTableStyle121.DataGrid = Me.Grid2
        Me.DataGridTableStyle121.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle121.RowHeadersVisible = False
        '
        'DataGridTableStyle119
        '
        Me.DataGridTableStyle119.DataGrid = Me.Grid2
        Me.DataGridTableStyle119.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle119.RowHeadersVisible = False
        '
        'DataGridTableStyle117
        '
        Me.DataGridTableStyle117.DataGrid = Me.Grid2
        Me.DataGridTableStyle117.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle117.RowHeadersVisible = False
        '
        'DataGridTableStyle115
        '
        Me.DataGridTableStyle115.DataGrid = Me.Grid2
        Me.DataGridTableStyle115.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle115.RowHeadersVisible = False
        '
        'DataGridTableStyle113
        '
        Me.DataGridTableStyle113.DataGrid = Me.Grid2
        Me.DataGridTableStyle113.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle113.RowHeadersVisible = False
        '
        'DataGridTableStyle111
        '
        Me.DataGridTableStyle111.DataGrid = Me.Grid2
        Me.DataGridTableStyle111.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle111.RowHeadersVisible = False
        '
        'DataGridTableStyle109
        '
        Me.DataGridTableStyle109.DataGrid = Me.Grid2
        Me.DataGridTableStyle109.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle109.RowHeadersVisible = False
        '
        'DataGridTableStyle107
        '
        Me.DataGridTableStyle107.DataGrid = Me.Grid2
        Me.DataGridTableStyle107.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle107.RowHeadersVisible = False
        '
        'DataGridTableStyle105
        '
        Me.DataGridTableStyle105.DataGrid = Me.Grid2
        Me.DataGridTableStyle105.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle105.RowHeadersVisible = False
        '
        'DataGridTableStyle103
        '
        Me.DataGridTableStyle103.DataGrid = Me.Grid2
        Me.DataGridTableStyle103.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle103.RowHeadersVisible = False
        '
        'DataGridTableStyle101
        '
        Me.DataGridTableStyle101.DataGrid = Me.Grid2
        Me.DataGridTableStyle101.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle101.RowHeadersVisible = False
        '
        'DataGridTableStyle99
        '
        Me.DataGridTableStyle99.DataGrid = Me.Grid2
        Me.DataGridTableStyle99.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle99.RowHeadersVisible = False
        '
        'DataGridTableStyle97
        '
        Me.DataGridTableStyle97.DataGrid = Me.Grid2
        Me.DataGridTableStyle97.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle97.RowHeadersVisible = False
        '
        'DataGridTableStyle95
        '
        Me.DataGridTableStyle95.DataGrid = Me.Grid2
        Me.DataGridTableStyle95.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle95.RowHeadersVisible = False
        '
        'DataGridTableStyle93
        '
        Me.DataGridTableStyle93.DataGrid = Me.Grid2
        Me.DataGridTableStyle93.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle93.RowHeadersVisible = False
        '
        'DataGridTableStyle91
        '
        Me.DataGridTableStyle91.DataGrid = Me.Grid2
        Me.DataGridTableStyle91.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle91.RowHeadersVisible = False
        '
        'DataGridTableStyle89
        '
        Me.DataGridTableStyle89.DataGrid = Me.Grid2
        Me.DataGridTableStyle89.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle89.RowHeadersVisible = False
        '
        'DataGridTableStyle87
        '
        Me.DataGridTableStyle87.DataGrid = Me.Grid2
        Me.DataGridTableStyle87.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle87.RowHeadersVisible = False
        '
        'DataGridTableStyle85
        '
        Me.DataGridTableStyle85.DataGrid = Me.Grid2
        Me.DataGridTableStyle85.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle85.RowHeadersVisible = False
        '
        'DataGridTableStyle83
        '
        Me.DataGridTableStyle83.DataGrid = Me.Grid2
        Me.DataGridTableStyle83.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle83.RowHeadersVisible = False
        '
        'DataGridTableStyle81
        '
        Me.DataGridTableStyle81.DataGrid = Me.Grid2
        Me.DataGridTableStyle81.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle81.RowHeadersVisible = False
        '
        'DataGridTableStyle79
        '
        Me.DataGridTableStyle79.DataGrid = Me.Grid2
        Me.DataGridTableStyle79.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle79.RowHeadersVisible = False
        '
        'DataGridTableStyle77
        '
        Me.DataGridTableStyle77.DataGrid = Me.Grid2
        Me.DataGridTableStyle77.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle77.RowHeadersVisible = False
        '
        'DataGridTableStyle75
        '
        Me.DataGridTableStyle75.DataGrid = Me.Grid2
        Me.DataGridTableStyle75.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle75.RowHeadersVisible = False
        '
        'DataGridTableStyle73
        '
        Me.DataGridTableStyle73.DataGrid = Me.Grid2
        Me.DataGridTableStyle73.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle73.RowHeadersVisible = False
        '
        'DataGridTableStyle71
        '
        Me.DataGridTableStyle71.DataGrid = Me.Grid2
        Me.DataGridTableStyle71.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle71.RowHeadersVisible = False
        '
        'DataGridTableStyle69
        '
        Me.DataGridTableStyle69.DataGrid = Me.Grid2
        Me.DataGridTableStyle69.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle69.RowHeadersVisible = False
        '
        'DataGridTableStyle66
        '
        Me.DataGridTableStyle66.DataGrid = Me.Grid2
        Me.DataGridTableStyle66.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle66.RowHeadersVisible = False
        '
        'DataGridTableStyle62
        '
        Me.DataGridTableStyle62.DataGrid = Me.Grid2
        Me.DataGridTableStyle62.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle62.RowHeadersVisible = False
        '
        'DataGridTableStyle58
        '
        Me.DataGridTableStyle58.DataGrid = Me.Grid2
        Me.DataGridTableStyle58.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle58.RowHeadersVisible = False
        '
        'DataGridTableStyle54
        '
        Me.DataGridTableStyle54.DataGrid = Me.Grid2
        Me.DataGridTableStyle54.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle54.RowHeadersVisible = False
        '
        'DataGridTableStyle50
        '
        Me.DataGridTableStyle50.DataGrid = Me.Grid2
        Me.DataGridTableStyle50.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle50.RowHeadersVisible = False
        '
        'DataGridTableStyle46
        '
        Me.DataGridTableStyle46.DataGrid = Me.Grid2
        Me.DataGridTableStyle46.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle46.RowHeadersVisible = False
        '
        'DataGridTableStyle42
        '
        Me.DataGridTableStyle42.DataGrid = Me.Grid2
        Me.DataGridTableStyle42.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle42.RowHeadersVisible = False
        '
        'DataGridTableStyle38
        '
        Me.DataGridTableStyle38.DataGrid = Me.Grid2
        Me.DataGridTableStyle38.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle38.RowHeadersVisible = False
        '
        'DataGridTableStyle34
        '
        Me.DataGridTableStyle34.DataGrid = Me.Grid2
        Me.DataGridTableStyle34.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle34.RowHeadersVisible = False
        '
        'DataGridTableStyle30
        '
        Me.DataGridTableStyle30.DataGrid = Me.Grid2
        Me.DataGridTableStyle30.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle30.RowHeadersVisible = False
        '
        'DataGridTableStyle26
        '
        Me.DataGridTableStyle26.DataGrid = Me.Grid2
        Me.DataGridTableStyle26.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle26.RowHeadersVisible = False
        '
        'DataGridTableStyle22
        '
        Me.DataGridTableStyle22.DataGrid = Me.Grid2
        Me.DataGridTableStyle22.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle22.RowHeadersVisible = False
        '
        'DataGridTableStyle18
        '
        Me.DataGridTableStyle18.DataGrid = Me.Grid2
        Me.DataGridTableStyle18.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle18.RowHeadersVisible = False
        '
        'DataGridTableStyle14
        '
        Me.DataGridTableStyle14.DataGrid = Me.Grid2
        Me.DataGridTableStyle14.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle14.RowHeadersVisible = False
        '
        'DataGridTableStyle10
        '
        Me.DataGridTableStyle10.DataGrid = Me.Grid2
        Me.DataGridTableStyle10.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle10.RowHeadersVisible = False
        '
        'DataGridTableStyle6
        '
        Me.DataGridTableStyle6.DataGrid = Me.Grid2
        Me.DataGridTableStyle6.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle6.RowHeadersVisible = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.Grid2
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'TxGrid2Balance
        '
        Me.TxGrid2Balance.IsGreenEmptyAlways = False
        Me.TxGrid2Balance.IsMandatory = False
        Me.TxGrid2Balance.Location = New System.Drawing.Point(351, 40)
        Me.TxGrid2Balance.Name = "TxGrid2Balance"
        Me.TxGrid2Balance.ReadOnly = True
        Me.TxGrid2Balance.Size = New System.Drawing.Size(114, 25)
        Me.TxGrid2Balance.TabIndex = 105
        Me.TxGrid2Balance.TabStop = False
        Me.TxGrid2Balance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LbDOS
        '
        Me.LbDOS.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbDOS.Location = New System.Drawing.Point(104, 15)
        Me.LbDOS.Name = "LbDOS"
        Me.LbDOS.Size = New System.Drawing.Size(170, 20)
        Me.LbDOS.TabIndex = 104
        Me.LbDOS.Text = "LbDos"
        Me.LbDOS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel2
        '
        Me.BsLabel2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel2.Location = New System.Drawing.Point(257, 15)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(88, 20)
        Me.BsLabel2.TabIndex = 100
        Me.BsLabel2.Text = "Patient Portion"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxGrid2PatPortion
        '
        Me.TxGrid2PatPortion.IsGreenEmptyAlways = False
        Me.TxGrid2PatPortion.IsMandatory = False
        Me.TxGrid2PatPortion.Location = New System.Drawing.Point(351, 12)
        Me.TxGrid2PatPortion.Name = "TxGrid2PatPortion"
        Me.TxGrid2PatPortion.ReadOnly = True
        Me.TxGrid2PatPortion.Size = New System.Drawing.Size(114, 25)
        Me.TxGrid2PatPortion.TabIndex = 103
        Me.TxGrid2PatPortion.TabStop = False
        Me.TxGrid2PatPortion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BsLabel3
        '
        Me.BsLabel3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel3.Location = New System.Drawing.Point(280, 40)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(65, 20)
        Me.BsLabel3.TabIndex = 102
        Me.BsLabel3.Text = "Balance"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BsLabel7
        '
        Me.BsLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel7.Location = New System.Drawing.Point(68, 17)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(35, 20)
        Me.BsLabel7.TabIndex = 101
        Me.BsLabel7.Text = "DoS"
        Me.BsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.AliceBlue
        Me.GroupBox2.Controls.Add(Me.BsLabel15)
        Me.GroupBox2.Controls.Add(Me.TxDeductible)
        Me.GroupBox2.Controls.Add(Me.BtDiag)
        Me.GroupBox2.Controls.Add(Me.Lb1)
        Me.GroupBox2.Controls.Add(Me.LbPan)
        Me.GroupBox2.Controls.Add(Me.LbPatPortion)
        Me.GroupBox2.Controls.Add(Me.LbName)
        Me.GroupBox2.Controls.Add(Me.LbDOB)
        Me.GroupBox2.Controls.Add(Me.TxGrid1PatPortion)
        Me.GroupBox2.Controls.Add(Me.TxGrid1Balance)
        Me.GroupBox2.Controls.Add(Me.LbBalance)
        Me.GroupBox2.Controls.Add(Me.Grid1)
        Me.GroupBox2.Controls.Add(Me.Lb2)
        Me.GroupBox2.Controls.Add(Me.Lb3)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(5, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(474, 228)
        Me.GroupBox2.TabIndex = 103
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Charges"
        '
        'BsLabel15
        '
        Me.BsLabel15.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel15.Location = New System.Drawing.Point(265, 14)
        Me.BsLabel15.Name = "BsLabel15"
        Me.BsLabel15.Size = New System.Drawing.Size(80, 20)
        Me.BsLabel15.TabIndex = 2
        Me.BsLabel15.Text = "Deductible"
        Me.BsLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxDeductible
        '
        Me.TxDeductible.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.TxDeductible.IsGreenEmptyAlways = False
        Me.TxDeductible.IsMandatory = False
        Me.TxDeductible.Location = New System.Drawing.Point(351, 15)
        Me.TxDeductible.Name = "TxDeductible"
        Me.TxDeductible.ReadOnly = True
        Me.TxDeductible.Size = New System.Drawing.Size(117, 25)
        Me.TxDeductible.TabIndex = 3
        Me.TxDeductible.TabStop = False
        Me.TxDeductible.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FloralWhite
        Me.GroupBox3.Controls.Add(Me.LbDate)
        Me.GroupBox3.Controls.Add(Me.CmTransaction)
        Me.GroupBox3.Controls.Add(Me.CmPayer)
        Me.GroupBox3.Controls.Add(Me.TxDate)
        Me.GroupBox3.Controls.Add(Me.LbEPayment)
        Me.GroupBox3.Controls.Add(Me.LbPayee)
        Me.GroupBox3.Controls.Add(Me.CmCheck)
        Me.GroupBox3.Controls.Add(Me.LbTransaction)
        Me.GroupBox3.Controls.Add(Me.LbType)
        Me.GroupBox3.Controls.Add(Me.CmType)
        Me.GroupBox3.Controls.Add(Me.BsLabel11)
        Me.GroupBox3.Controls.Add(Me.CmCoPay)
        Me.GroupBox3.Controls.Add(Me.BsLabel10)
        Me.GroupBox3.Controls.Add(Me.CmPMType)
        Me.GroupBox3.Controls.Add(Me.BsLabel9)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(485, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(447, 124)
        Me.GroupBox3.TabIndex = 104
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Details"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FloralWhite
        Me.GroupBox4.Controls.Add(Me.TxAmount)
        Me.GroupBox4.Controls.Add(Me.BsLabel14)
        Me.GroupBox4.Controls.Add(Me.BsLabel13)
        Me.GroupBox4.Controls.Add(Me.BsLabel12)
        Me.GroupBox4.Controls.Add(Me.BsLabel4)
        Me.GroupBox4.Controls.Add(Me.BsLabel1)
        Me.GroupBox4.Controls.Add(Me.FlowLayoutPaynadj)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.LbNotBill)
        Me.GroupBox4.Controls.Add(Me.TxAmountDue)
        Me.GroupBox4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(485, 212)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(447, 215)
        Me.GroupBox4.TabIndex = 105
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Service Line Payments"
        '
        'BsLabel14
        '
        Me.BsLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel14.Location = New System.Drawing.Point(352, 15)
        Me.BsLabel14.Name = "BsLabel14"
        Me.BsLabel14.Size = New System.Drawing.Size(64, 20)
        Me.BsLabel14.TabIndex = 41
        Me.BsLabel14.Text = "Amount"
        Me.BsLabel14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'BsLabel13
        '
        Me.BsLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel13.Location = New System.Drawing.Point(271, 15)
        Me.BsLabel13.Name = "BsLabel13"
        Me.BsLabel13.Size = New System.Drawing.Size(70, 20)
        Me.BsLabel13.TabIndex = 40
        Me.BsLabel13.Text = "Balance"
        Me.BsLabel13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'BsLabel12
        '
        Me.BsLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel12.Location = New System.Drawing.Point(169, 15)
        Me.BsLabel12.Name = "BsLabel12"
        Me.BsLabel12.Size = New System.Drawing.Size(60, 20)
        Me.BsLabel12.TabIndex = 39
        Me.BsLabel12.Text = "Charge"
        Me.BsLabel12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'BsLabel4
        '
        Me.BsLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel4.Location = New System.Drawing.Point(73, 15)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(82, 20)
        Me.BsLabel4.TabIndex = 38
        Me.BsLabel4.Text = "Procedure"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'BsLabel1
        '
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(16, 15)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(45, 20)
        Me.BsLabel1.TabIndex = 2
        Me.BsLabel1.Text = "DoS"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'FlowLayoutPaynadj
        '
        Me.FlowLayoutPaynadj.AutoScroll = True
        Me.FlowLayoutPaynadj.BackColor = System.Drawing.SystemColors.Window
        Me.FlowLayoutPaynadj.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlowLayoutPaynadj.Location = New System.Drawing.Point(9, 40)
        Me.FlowLayoutPaynadj.Name = "FlowLayoutPaynadj"
        Me.FlowLayoutPaynadj.Size = New System.Drawing.Size(433, 133)
        Me.FlowLayoutPaynadj.TabIndex = 37
        '
        'BtAdd
        '
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(4, 470)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(90, 25)
        Me.BtAdd.TabIndex = 2
        Me.BtAdd.Text = "&Add"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.FloralWhite
        Me.GroupBox5.Controls.Add(Me.BsLabel8)
        Me.GroupBox5.Controls.Add(Me.TxNote)
        Me.GroupBox5.Controls.Add(Me.ChDetails)
        Me.GroupBox5.Controls.Add(Me.ChIsPrnNote)
        Me.GroupBox5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Black
        Me.GroupBox5.Location = New System.Drawing.Point(484, 138)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(447, 68)
        Me.GroupBox5.TabIndex = 101
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Notes / Options"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(679, 440)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 15)
        Me.Label2.TabIndex = 106
        Me.Label2.Text = "Patient Responsibility"
        '
        'TxPatientResponsibility
        '
        Me.TxPatientResponsibility.ExcludeMaskFromValue = False
        Me.TxPatientResponsibility.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold)
        Me.TxPatientResponsibility.InputMask = "###0.00"
        Me.TxPatientResponsibility.Location = New System.Drawing.Point(812, 433)
        Me.TxPatientResponsibility.Name = "TxPatientResponsibility"
        Me.TxPatientResponsibility.Size = New System.Drawing.Size(115, 27)
        Me.TxPatientResponsibility.TabIndex = 107
        Me.TxPatientResponsibility.Text = "   0.00"
        Me.TxPatientResponsibility.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxPatientResponsibility.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'FrPatPaynAdj
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ClientSize = New System.Drawing.Size(939, 504)
        Me.Controls.Add(Me.TxPatientResponsibility)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtAdd)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtCreditCard)
        Me.Controls.Add(Me.BsLabel5)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtReceipt)
        Me.Controls.Add(Me.BtSaveAdj)
        Me.Controls.Add(Me.BtEdit)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtBatch)
        Me.Controls.Add(Me.BtClose)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrPatPaynAdj"
        Me.Text = "FrPatPaynAdj"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
