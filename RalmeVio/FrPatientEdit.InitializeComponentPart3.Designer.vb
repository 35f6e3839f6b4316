Imports RalmeVio.BSObject
Imports RalmeVio.bsMask.bsMaskedTextBox

Partial Class FrPatientEdit
    Inherits bsFormRf

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        '
        'CmbGrState
        '
        Me.CmbGrState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbGrState.IntegralHeight = False
        Me.CmbGrState.IsGreenEmptyAlways = False
        Me.CmbGrState.IsMandatory = False
        Me.CmbGrState.ItemHeight = 15
        Me.CmbGrState.Location = New System.Drawing.Point(336, 268)
        Me.CmbGrState.Name = "CmbGrState"
        Me.CmbGrState.Size = New System.Drawing.Size(50, 21)
        Me.CmbGrState.TabIndex = 29
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(271, 268)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "State"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BxTab12
        '
        Me.BxTab12.Location = New System.Drawing.Point(5, 155)
        Me.BxTab12.Name = "BxTab12"
        Me.BxTab12.Size = New System.Drawing.Size(505, 145)
        Me.BxTab12.TabIndex = 0
        Me.BxTab12.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.BtPrintNote)
        Me.TabPage3.Controls.Add(Me.BtCheckAll)
        Me.TabPage3.Controls.Add(Me.BtPrintDoc)
        Me.TabPage3.Controls.Add(Me.BtDocDelete)
        Me.TabPage3.Controls.Add(Me.BtDocAdd)
        Me.TabPage3.Controls.Add(Me.BsLabel2)
        Me.TabPage3.Controls.Add(Me.GrDocs)
        Me.TabPage3.Controls.Add(Me.BtOpenDoc)
        Me.TabPage3.Controls.Add(Me.SpBox1)
        Me.TabPage3.Controls.Add(Me.TxNote)
        Me.TabPage3.Controls.Add(Me.BxTab31)
        Me.TabPage3.Location = New System.Drawing.Point(4, 43)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(519, 307)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Text = "&Files"
        '
        'BtPrintNote
        '
        Me.BtPrintNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrintNote.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrintNote.Hint = ""
        Me.BtPrintNote.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrintNote.Location = New System.Drawing.Point(427, 122)
        Me.BtPrintNote.Name = "BtPrintNote"
        Me.BtPrintNote.Size = New System.Drawing.Size(80, 22)
        Me.BtPrintNote.TabIndex = 109
        Me.BtPrintNote.Text = "Print"
        Me.BtPrintNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCheckAll
        '
        Me.BtCheckAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCheckAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCheckAll.Hint = ""
        Me.BtCheckAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCheckAll.Location = New System.Drawing.Point(405, 264)
        Me.BtCheckAll.Name = "BtCheckAll"
        Me.BtCheckAll.Size = New System.Drawing.Size(96, 25)
        Me.BtCheckAll.TabIndex = 108
        Me.BtCheckAll.Text = "Check All"
        Me.BtCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPrintDoc
        '
        Me.BtPrintDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrintDoc.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrintDoc.Hint = ""
        Me.BtPrintDoc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrintDoc.Location = New System.Drawing.Point(301, 264)
        Me.BtPrintDoc.Name = "BtPrintDoc"
        Me.BtPrintDoc.Size = New System.Drawing.Size(90, 25)
        Me.BtPrintDoc.TabIndex = 94
        Me.BtPrintDoc.Text = "Print"
        Me.BtPrintDoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDocDelete
        '
        Me.BtDocDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDocDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDocDelete.Hint = ""
        Me.BtDocDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDocDelete.Location = New System.Drawing.Point(205, 264)
        Me.BtDocDelete.Name = "BtDocDelete"
        Me.BtDocDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDocDelete.TabIndex = 42
        Me.BtDocDelete.Text = "Delete"
        Me.BtDocDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDocAdd
        '
        Me.BtDocAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDocAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDocAdd.Hint = ""
        Me.BtDocAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDocAdd.Location = New System.Drawing.Point(110, 264)
        Me.BtDocAdd.Name = "BtDocAdd"
        Me.BtDocAdd.Size = New System.Drawing.Size(90, 25)
        Me.BtDocAdd.TabIndex = 41
        Me.BtDocAdd.Text = "Attach"
        Me.BtDocAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(16, 130)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(64, 20)
        Me.BsLabel2.TabIndex = 40
        Me.BsLabel2.Text = "Documents"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GrDocs
        '
        Me.GrDocs.BackgroundColor = System.Drawing.SystemColors.Control
        Me.GrDocs.CaptionVisible = False
        Me.GrDocs.DataMember = ""
        Me.GrDocs.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GrDocs.Location = New System.Drawing.Point(16, 154)
        Me.GrDocs.Name = "GrDocs"
        Me.GrDocs.ReadOnly = True
        Me.GrDocs.Size = New System.Drawing.Size(485, 105)
        Me.GrDocs.TabIndex = 38
        Me.GrDocs.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {DataGridTableStyle392, DataGridTableStyle389, DataGridTableStyle386, DataGridTableStyle383, DataGridTableStyle380, DataGridTableStyle377, DataGridTableStyle374, DataGridTableStyle371, DataGridTableStyle368, DataGridTableStyle365, DataGridTableStyle362, DataGridTableStyle359, DataGridTableStyle356, DataGridTableStyle353, DataGridTableStyle350, DataGridTableStyle347, DataGridTableStyle344, DataGridTableStyle341, DataGridTableStyle338, DataGridTableStyle335, DataGridTableStyle332, DataGridTableStyle329, DataGridTableStyle326, DataGridTableStyle323, DataGridTableStyle320, DataGridTableStyle317, DataGridTableStyle314, DataGridTableStyle311, DataGridTableStyle308, DataGridTableStyle305, DataGridTableStyle302, DataGridTableStyle299, DataGridTableStyle296, DataGridTableStyle293, DataGridTableStyle290, DataGridTableStyle287, DataGridTableStyle284, DataGridTableStyle281, DataGridTableStyle278, DataGridTableStyle275, DataGridTableStyle272, DataGridTableStyle269, DataGridTableStyle266, DataGridTableStyle263, DataGridTableStyle260, DataGridTableStyle257, DataGridTableStyle254, DataGridTableStyle250, DataGridTableStyle238, DataGridTableStyle226, DataGridTableStyle214, DataGridTableStyle202, DataGridTableStyle190, DataGridTableStyle178, DataGridTableStyle168, DataGridTableStyle159, DataGridTableStyle150, DataGridTableStyle141, DataGridTableStyle132, DataGridTableStyle123, DataGridTableStyle114, DataGridTableStyle105, DataGridTableStyle96, DataGridTableStyle87, DataGridTableStyle78, DataGridTableStyle69, DataGridTableStyle60, DataGridTableStyle51, DataGridTableStyle42, DataGridTableStyle33, DataGridTableStyle24, DataGridTableStyle15, DataGridTableStyle6, DataGridTableStyle249, DataGridTableStyle245, DataGridTableStyle241, DataGridTableStyle237, DataGridTableStyle233, DataGridTableStyle229, DataGridTableStyle225, DataGridTableStyle221, DataGridTableStyle217, DataGridTableStyle213, DataGridTableStyle209, DataGridTableStyle205, DataGridTableStyle201, DataGridTableStyle197, DataGridTableStyle193, DataGridTableStyle189, DataGridTableStyle185, DataGridTableStyle181, DataGridTableStyle177, DataGridTableStyle173, DataGridTableStyle170, DataGridTableStyle167, DataGridTableStyle164, DataGridTableStyle161, DataGridTableStyle158, DataGridTableStyle155, DataGridTableStyle152, DataGridTableStyle149, DataGridTableStyle146, DataGridTableStyle143, DataGridTableStyle140, DataGridTableStyle137, DataGridTableStyle134, DataGridTableStyle131, DataGridTableStyle128, DataGridTableStyle125, DataGridTableStyle122, DataGridTableStyle119, DataGridTableStyle116, DataGridTableStyle113, DataGridTableStyle110, DataGridTableStyle107, DataGridTableStyle104, DataGridTableStyle101, DataGridTableStyle98, DataGridTableStyle95, DataGridTableStyle92, DataGridTableStyle89, DataGridTableStyle86, DataGridTableStyle83, DataGridTableStyle80, DataGridTableStyle77, DataGridTableStyle74, DataGridTableStyle71, DataGridTableStyle68, DataGridTableStyle65, DataGridTableStyle62, DataGridTableStyle59, DataGridTableStyle56, DataGridTableStyle53, DataGridTableStyle50, DataGridTableStyle47, DataGridTableStyle44, DataGridTableStyle41, DataGridTableStyle38, DataGridTableStyle35, DataGridTableStyle32, DataGridTableStyle29, DataGridTableStyle26, DataGridTableStyle23, DataGridTableStyle20, DataGridTableStyle17, DataGridTableStyle14, DataGridTableStyle11, DataGridTableStyle8, DataGridTableStyle5, DataGridTableStyle3})
        Me.GrDocs.TabStop = False
        Me.GrDocs.TopRowIndex = -1
        '
        'DataGridTableStyle392
        '
        Me.DataGridTableStyle392.DataGrid = Me.GrDocs
        Me.DataGridTableStyle392.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle392.RowHeadersVisible = False
        '
        'DataGridTableStyle389
        '
        Me.DataGridTableStyle389.DataGrid = Me.GrDocs
        Me.DataGridTableStyle389.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle389.RowHeadersVisible = False
        '
        'DataGridTableStyle386
        '
        Me.DataGridTableStyle386.DataGrid = Me.GrDocs
        Me.DataGridTableStyle386.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle386.RowHeadersVisible = False
        '
        'DataGridTableStyle383
        '
        Me.DataGridTableStyle383.DataGrid = Me.GrDocs
        Me.DataGridTableStyle383.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle383.RowHeadersVisible = False
        '
        'DataGridTableStyle380
        '
        Me.DataGridTableStyle380.DataGrid = Me.GrDocs
        Me.DataGridTableStyle380.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle380.RowHeadersVisible = False
        '
        'DataGridTableStyle377
        '
        Me.DataGridTableStyle377.DataGrid = Me.GrDocs
        Me.DataGridTableStyle377.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle377.RowHeadersVisible = False
        '
        'DataGridTableStyle374
        '
        Me.DataGridTableStyle374.DataGrid = Me.GrDocs
        Me.DataGridTableStyle374.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle374.RowHeadersVisible = False
        '
        'DataGridTableStyle371
        '
        Me.DataGridTableStyle371.DataGrid = Me.GrDocs
        Me.DataGridTableStyle371.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle371.RowHeadersVisible = False
        '
        'DataGridTableStyle368
        '
        Me.DataGridTableStyle368.DataGrid = Me.GrDocs
        Me.DataGridTableStyle368.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle368.RowHeadersVisible = False
        '
        'DataGridTableStyle365
        '
        Me.DataGridTableStyle365.DataGrid = Me.GrDocs
        Me.DataGridTableStyle365.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle365.RowHeadersVisible = False
        '
        'DataGridTableStyle362
        '
        Me.DataGridTableStyle362.DataGrid = Me.GrDocs
        Me.DataGridTableStyle362.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle362.RowHeadersVisible = False
        '
        'DataGridTableStyle359
        '
        Me.DataGridTableStyle359.DataGrid = Me.GrDocs
        Me.DataGridTableStyle359.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle359.RowHeadersVisible = False
        '
        'DataGridTableStyle356
        '
        Me.DataGridTableStyle356.DataGrid = Me.GrDocs
        Me.DataGridTableStyle356.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle356.RowHeadersVisible = False
        '
        'DataGridTableStyle353
        '
        Me.DataGridTableStyle353.DataGrid = Me.GrDocs
        Me.DataGridTableStyle353.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle353.RowHeadersVisible = False
        '
        'DataGridTableStyle350
        '
        Me.DataGridTableStyle350.DataGrid = Me.GrDocs
        Me.DataGridTableStyle350.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle350.RowHeadersVisible = False
        '
        'DataGridTableStyle347
        '
        Me.DataGridTableStyle347.DataGrid = Me.GrDocs
        Me.DataGridTableStyle347.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle347.RowHeadersVisible = False
        '
        'DataGridTableStyle344
        '
        Me.DataGridTableStyle344.DataGrid = Me.GrDocs
        Me.DataGridTableStyle344.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle344.RowHeadersVisible = False
        '
        'DataGridTableStyle341
        '
        Me.DataGridTableStyle341.DataGrid = Me.GrDocs
        Me.DataGridTableStyle341.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle341.RowHeadersVisible = False
        '
        'DataGridTableStyle338
        '
        Me.DataGridTableStyle338.DataGrid = Me.GrDocs
        Me.DataGridTableStyle338.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle338.RowHeadersVisible = False
        '
        'DataGridTableStyle335
        '
        Me.DataGridTableStyle335.DataGrid = Me.GrDocs
        Me.DataGridTableStyle335.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle335.RowHeadersVisible = False
        '
        'DataGridTableStyle332
        '
        Me.DataGridTableStyle332.DataGrid = Me.GrDocs
        Me.DataGridTableStyle332.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle332.RowHeadersVisible = False
        '
        'DataGridTableStyle329
        '
        Me.DataGridTableStyle329.DataGrid = Me.GrDocs
        Me.DataGridTableStyle329.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle329.RowHeadersVisible = False
        '
        'DataGridTableStyle326
        '
        Me.DataGridTableStyle326.DataGrid = Me.GrDocs
        Me.DataGridTableStyle326.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle326.RowHeadersVisible = False
        '
        'DataGridTableStyle323
        '
        Me.DataGridTableStyle323.DataGrid = Me.GrDocs
        Me.DataGridTableStyle323.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle323.RowHeadersVisible = False
        '
        'DataGridTableStyle320
        '
        Me.DataGridTableStyle320.DataGrid = Me.GrDocs
        Me.DataGridTableStyle320.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle320.RowHeadersVisible = False
        '
        'DataGridTableStyle317
        '
        Me.DataGridTableStyle317.DataGrid = Me.GrDocs
        Me.DataGridTableStyle317.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle317.RowHeadersVisible = False
        '
        'DataGridTableStyle314
        '
        Me.DataGridTableStyle314.DataGrid = Me.GrDocs
        Me.DataGridTableStyle314.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle314.RowHeadersVisible = False
        '
        'DataGridTableStyle311
        '
        Me.DataGridTableStyle311.DataGrid = Me.GrDocs
        Me.DataGridTableStyle311.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle311.RowHeadersVisible = False
        '
        'DataGridTableStyle308
        '
        Me.DataGridTableStyle308.DataGrid = Me.GrDocs
        Me.DataGridTableStyle308.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle308.RowHeadersVisible = False
        '
        'DataGridTableStyle305
        '
        Me.DataGridTableStyle305.DataGrid = Me.GrDocs
        Me.DataGridTableStyle305.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle305.RowHeadersVisible = False
        '
        'DataGridTableStyle302
        '
        Me.DataGridTableStyle302.DataGrid = Me.GrDocs
        Me.DataGridTableStyle302.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle302.RowHeadersVisible = False
        '
        'DataGridTableStyle299
        '
        Me.DataGridTableStyle299.DataGrid = Me.GrDocs
        Me.DataGridTableStyle299.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle299.RowHeadersVisible = False
        '
        'DataGridTableStyle296
        '
        Me.DataGridTableStyle296.DataGrid = Me.GrDocs
        Me.DataGridTableStyle296.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle296.RowHeadersVisible = False
        '
        'DataGridTableStyle293
        '
        Me.DataGridTableStyle293.DataGrid = Me.GrDocs
        Me.DataGridTableStyle293.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle293.RowHeadersVisible = False
        '
        'DataGridTableStyle290
        '
        Me.DataGridTableStyle290.DataGrid = Me.GrDocs
        Me.DataGridTableStyle290.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle290.RowHeadersVisible = False
        '
        'DataGridTableStyle287
        '
        Me.DataGridTableStyle287.DataGrid = Me.GrDocs
        Me.DataGridTableStyle287.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle287.RowHeadersVisible = False
        '
        'DataGridTableStyle284
        '
        Me.DataGridTableStyle284.DataGrid = Me.GrDocs
        Me.DataGridTableStyle284.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle284.RowHeadersVisible = False
        '
        'DataGridTableStyle281
        '
        Me.DataGridTableStyle281.DataGrid = Me.GrDocs
        Me.DataGridTableStyle281.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle281.RowHeadersVisible = False
        '
        'DataGridTableStyle278
        '
        Me.DataGridTableStyle278.DataGrid = Me.GrDocs
        Me.DataGridTableStyle278.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle278.RowHeadersVisible = False
        '
        'DataGridTableStyle275
        '
        Me.DataGridTableStyle275.DataGrid = Me.GrDocs
        Me.DataGridTableStyle275.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle275.RowHeadersVisible = False
        '
        'DataGridTableStyle272
        '
        Me.DataGridTableStyle272.DataGrid = Me.GrDocs
        Me.DataGridTableStyle272.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle272.RowHeadersVisible = False
        '
        'DataGridTableStyle269
        '
        Me.DataGridTableStyle269.DataGrid = Me.GrDocs
        Me.DataGridTableStyle269.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle269.RowHeadersVisible = False
        '
        'DataGridTableStyle266
        '
        Me.DataGridTableStyle266.DataGrid = Me.GrDocs
        Me.DataGridTableStyle266.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle266.RowHeadersVisible = False
        '
        'DataGridTableStyle263
        '
        Me.DataGridTableStyle263.DataGrid = Me.GrDocs
        Me.DataGridTableStyle263.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle263.RowHeadersVisible = False
        '
        'DataGridTableStyle260
        '
        Me.DataGridTableStyle260.DataGrid = Me.GrDocs
        Me.DataGridTableStyle260.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle260.RowHeadersVisible = False
        '
        'DataGridTableStyle257
        '
        Me.DataGridTableStyle257.DataGrid = Me.GrDocs
        Me.DataGridTableStyle257.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle257.RowHeadersVisible = False
        '
        'DataGridTableStyle254
        '
        Me.DataGridTableStyle254.DataGrid = Me.GrDocs
        Me.DataGridTableStyle254.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle254.RowHeadersVisible = False
        '
        'DataGridTableStyle250
        '
        Me.DataGridTableStyle250.DataGrid = Me.GrDocs
        Me.DataGridTableStyle250.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle250.RowHeadersVisible = False
        '
        'DataGridTableStyle238
        '
        Me.DataGridTableStyle238.DataGrid = Me.GrDocs
        Me.DataGridTableStyle238.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle238.RowHeadersVisible = False
        '
        'DataGridTableStyle226
        '
        Me.DataGridTableStyle226.DataGrid = Me.GrDocs
        Me.DataGridTableStyle226.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle226.RowHeadersVisible = False
        '
        'DataGridTableStyle214
        '
        Me.DataGridTableStyle214.DataGrid = Me.GrDocs
        Me.DataGridTableStyle214.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle214.RowHeadersVisible = False
        '
        'DataGridTableStyle202
        '
        Me.DataGridTableStyle202.DataGrid = Me.GrDocs
        Me.DataGridTableStyle202.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle202.RowHeadersVisible = False
        '
        'DataGridTableStyle190
        '
        Me.DataGridTableStyle190.DataGrid = Me.GrDocs
        Me.DataGridTableStyle190.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle190.RowHeadersVisible = False
        '
        'DataGridTableStyle178
        '
        Me.DataGridTableStyle178.DataGrid = Me.GrDocs
        Me.DataGridTableStyle178.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle178.RowHeadersVisible = False
        '
        'DataGridTableStyle168
        '
        Me.DataGridTableStyle168.DataGrid = Me.GrDocs
        Me.DataGridTableStyle168.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle168.RowHeadersVisible = False
        '
        'DataGridTableStyle159
        '
        Me.DataGridTableStyle159.DataGrid = Me.GrDocs
        Me.DataGridTableStyle159.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle159.RowHeadersVisible = False
        '
        'DataGridTableStyle150
        '
        Me.DataGridTableStyle150.DataGrid = Me.GrDocs
        Me.DataGridTableStyle150.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle150.RowHeadersVisible = False
        '
        'DataGridTableStyle141
        '
        Me.DataGridTableStyle141.DataGrid = Me.GrDocs
        Me.DataGridTableStyle141.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle141.RowHeadersVisible = False
        '
        'DataGridTableStyle132
        '
        Me.DataGridTableStyle132.DataGrid = Me.GrDocs
        Me.DataGridTableStyle132.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle132.RowHeadersVisible = False
        '
        'DataGridTableStyle123
        '
        Me.DataGridTableStyle123.DataGrid = Me.GrDocs
        Me.DataGridTableStyle123.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle123.RowHeadersVisible = False
        '
        'DataGridTableStyle114
        '
        Me.DataGridTableStyle114.DataGrid = Me.GrDocs
        Me.DataGridTableStyle114.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle114.RowHeadersVisible = False
        '
        'DataGridTableStyle105
        '
        Me.DataGridTableStyle105.DataGrid = Me.GrDocs
        Me.DataGridTableStyle105.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle105.RowHeadersVisible = False
        '
        'DataGridTableStyle96
        '
        Me.DataGridTableStyle96.DataGrid = Me.GrDocs
        Me.DataGridTableStyle96.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle96.RowHeadersVisible = False
        '
        'DataGridTableStyle87
        '
        Me.DataGridTableStyle87.DataGrid = Me.GrDocs
        Me.DataGridTableStyle87.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle87.RowHeadersVisible = False
        '
        'DataGridTableStyle78
        '
        Me.DataGridTableStyle78.DataGrid = Me.GrDocs
        Me.DataGridTableStyle78.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle78.RowHeadersVisible = False
        '
        'DataGridTableStyle69
        '
        Me.DataGridTableStyle69.DataGrid = Me.GrDocs
        Me.DataGridTableStyle69.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle69.RowHeadersVisible = False
        '
        'DataGridTableStyle60
        '
        Me.DataGridTableStyle60.DataGrid = Me.GrDocs
        Me.DataGridTableStyle60.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle60.RowHeadersVisible = False
        '
        'DataGridTableStyle51
        '
        Me.DataGridTableStyle51.DataGrid = Me.GrDocs
        Me.DataGridTableStyle51.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle51.RowHeadersVisible = False
        '
        'DataGridTableStyle42
        '
        Me.DataGridTableStyle42.DataGrid = Me.GrDocs
        Me.DataGridTableStyle42.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle42.RowHeadersVisible = False
        '
        'DataGridTableStyle33
        '
        Me.DataGridTableStyle33.DataGrid = Me.GrDocs
        Me.DataGridTableStyle33.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle33.RowHeadersVisible = False
        '
        'DataGridTableStyle24
        '
        Me.DataGridTableStyle24.DataGrid = Me.GrDocs
        Me.DataGridTableStyle24.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle24.RowHeadersVisible = False
        '
        'DataGridTableStyle15
        '
        Me.DataGridTableStyle15.DataGrid = Me.GrDocs
        Me.DataGridTableStyle15.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle15.RowHeadersVisible = False
        '
        'DataGridTableStyle6
        '
        Me.DataGridTableStyle6.DataGrid = Me.GrDocs
        Me.DataGridTableStyle6.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle6.RowHeadersVisible = False
        '
        'DataGridTableStyle249
        '
        Me.DataGridTableStyle249.DataGrid = Me.GrDocs
        Me.DataGridTableStyle249.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle249.RowHeadersVisible = False
        '
        'DataGridTableStyle245
        '
        Me.DataGridTableStyle245.DataGrid = Me.GrDocs
        Me.DataGridTableStyle245.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle245.RowHeadersVisible = False
        '
        'DataGridTableStyle241
        '
        Me.DataGridTableStyle241.DataGrid = Me.GrDocs
        Me.DataGridTableStyle241.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle241.RowHeadersVisible = False
        '
        'DataGridTableStyle237
        '
        Me.DataGridTableStyle237.DataGrid = Me.GrDocs
        Me.DataGridTableStyle237.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle237.RowHeadersVisible = False
        '
        'DataGridTableStyle233
        '
        Me.DataGridTableStyle233.DataGrid = Me.GrDocs
        Me.DataGridTableStyle233.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle233.RowHeadersVisible = False
        '
        'DataGridTableStyle229
        '
        Me.DataGridTableStyle229.DataGrid = Me.GrDocs
        Me.DataGridTableStyle229.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle229.RowHeadersVisible = False
        '
        'DataGridTableStyle225
        '
        Me.DataGridTableStyle225.DataGrid = Me.GrDocs
        Me.DataGridTableStyle225.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle225.RowHeadersVisible = False
        '
        'DataGridTableStyle221
        '
        Me.DataGridTableStyle221.DataGrid = Me.GrDocs
        Me.DataGridTableStyle221.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle221.RowHeadersVisible = False
        '
        'DataGridTableStyle217
        '
        Me.DataGridTableStyle217.DataGrid = Me.GrDocs
        Me.DataGridTableStyle217.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle217.RowHeadersVisible = False
        '
        'DataGridTableStyle213
        '
        Me.DataGridTableStyle213.DataGrid = Me.GrDocs
        Me.DataGridTableStyle213.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle213.RowHeadersVisible = False
        '
        'DataGridTableStyle209
        '
        Me.DataGridTableStyle209.DataGrid = Me.GrDocs
        Me.DataGridTableStyle209.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle209.RowHeadersVisible = False
        '
        'DataGridTableStyle205
        '
        Me.DataGridTableStyle205.DataGrid = Me.GrDocs
        Me.DataGridTableStyle205.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle205.RowHeadersVisible = False
        '
        'DataGridTableStyle201
        '
        Me.DataGridTableStyle201.DataGrid = Me.GrDocs
        Me.DataGridTableStyle201.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle201.RowHeadersVisible = False
        '
        'DataGridTableStyle197
        '
        Me.DataGridTableStyle197.DataGrid = Me.GrDocs
        Me.DataGridTableStyle197.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle197.RowHeadersVisible = False
        '
        'DataGridTableStyle193
        '
        Me.DataGridTableStyle193.DataGrid = Me.GrDocs
        Me.DataGridTableStyle193.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle193.RowHeadersVisible = False
        '
        'DataGridTableStyle189
        '
        Me.DataGridTableStyle189.DataGrid = Me.GrDocs
        Me.DataGridTableStyle189.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle189.RowHeadersVisible = False
        '
        'DataGridTableStyle185
        '
        Me.DataGridTableStyle185.DataGrid = Me.GrDocs
        Me.DataGridTableStyle185.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle185.RowHeadersVisible = False
        '
        'DataGridTableStyle181
        '
        Me.DataGridTableStyle181.DataGrid = Me.GrDocs
        Me.DataGridTableStyle181.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle181.RowHeadersVisible = False
        '
        'DataGridTableStyle177
        '
        Me.DataGridTableStyle177.DataGrid = Me.GrDocs
        Me.DataGridTableStyle177.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle177.RowHeadersVisible = False
        '
        'DataGridTableStyle173
        '
        Me.DataGridTableStyle173.DataGrid = Me.GrDocs
        Me.DataGridTableStyle173.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle173.RowHeadersVisible = False
        '
        'DataGridTableStyle170
        '
        Me.DataGridTableStyle170.DataGrid = Me.GrDocs
        Me.DataGridTableStyle170.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle170.RowHeadersVisible = False
        '
        'DataGridTableStyle167
        '
        Me.DataGridTableStyle167.DataGrid = Me.GrDocs
        Me.DataGridTableStyle167.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle167.RowHeadersVisible = False
        '
        'DataGridTableStyle164
        '
        Me.DataGridTableStyle164.DataGrid = Me.GrDocs
        Me.DataGridTableStyle164.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle164.RowHeadersVisible = False
        '
        'DataGridTableStyle161
        '
        Me.DataGridTableStyle161.DataGrid = Me.GrDocs
        Me.DataGridTableStyle161.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle161.RowHeadersVisible = False
        '
        'DataGridTableStyle158
        '
        Me.DataGridTableStyle158.DataGrid = Me.GrDocs
        Me.DataGridTableStyle158.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle158.RowHeadersVisible = False
        '
        'DataGridTableStyle155
        '
        Me.DataGridTableStyle155.DataGrid = Me.GrDocs
        Me.DataGridTableStyle155.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle155.RowHeadersVisible = False
        '
        'DataGridTableStyle152
        '
        Me.DataGridTableStyle152.DataGrid = Me.GrDocs
        Me.DataGridTableStyle152.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle152.RowHeadersVisible = False
        '
        'DataGridTableStyle149
        '
        Me.DataGridTableStyle149.DataGrid = Me.GrDocs
        Me.DataGridTableStyle149.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle149.RowHeadersVisible = False
        '
        'DataGridTableStyle146
        '
        Me.DataGridTableStyle146.DataGrid = Me.GrDocs
        Me.DataGridTableStyle146.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle146.RowHeadersVisible = False
        '
        'DataGridTableStyle143
        '
        Me.DataGridTableStyle143.DataGrid = Me.GrDocs
        Me.DataGridTableStyle143.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle143.RowHeadersVisible = False
        '
        'DataGridTableStyle140
        '
        Me.DataGridTableStyle140.DataGrid = Me.GrDocs
        Me.DataGridTableStyle140.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle140.RowHeadersVisible = False
        '
        'DataGridTableStyle137
        '
        Me.DataGridTableStyle137.DataGrid = Me.GrDocs
        Me.DataGridTableStyle137.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle137.RowHeadersVisible = False
        '
        'DataGridTableStyle134
        '
        Me.DataGridTableStyle134.DataGrid = Me.GrDocs
        Me.DataGridTableStyle134.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle134.RowHeadersVisible = False
        '
        'DataGridTableStyle131
        '
        Me.DataGridTableStyle131.DataGrid = Me.GrDocs
        Me.DataGridTableStyle131.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle131.RowHeadersVisible = False
        '
        'DataGridTableStyle128
        '
        Me.DataGridTableStyle128.DataGrid = Me.GrDocs
        Me.DataGridTableStyle128.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle128.RowHeadersVisible = False
        '
        'DataGridTableStyle125
        '
        Me.DataGridTableStyle125.DataGrid = Me.GrDocs
        Me.DataGridTableStyle125.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle125.RowHeadersVisible = False
        '
        'DataGridTableStyle122
        '
        Me.DataGridTableStyle122.DataGrid = Me.GrDocs
        Me.DataGridTableStyle122.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle122.RowHeadersVisible = False
        '
        'DataGridTableStyle119
        '
        Me.DataGridTableStyle119.DataGrid = Me.GrDocs
        Me.DataGridTableStyle119.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle119.RowHeadersVisible = False
        '
        'DataGridTableStyle116
        '
        Me.DataGridTableStyle116.DataGrid = Me.GrDocs
        Me.DataGridTableStyle116.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle116.RowHeadersVisible = False
        '
        'DataGridTableStyle113
        '
        Me.DataGridTableStyle113.DataGrid = Me.GrDocs
        Me.DataGridTableStyle113.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle113.RowHeadersVisible = False
        '
        'DataGridTableStyle110
        '
        Me.DataGridTableStyle110.DataGrid = Me.GrDocs
        Me.DataGridTableStyle110.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle110.RowHeadersVisible = False
        '
        'DataGridTableStyle107
        '
        Me.DataGridTableStyle107.DataGrid = Me.GrDocs
        Me.DataGridTableStyle107.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle107.RowHeadersVisible = False
        '
        'DataGridTableStyle104
        '
        Me.DataGridTableStyle104.DataGrid = Me.GrDocs
        Me.DataGridTableStyle104.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle104.RowHeadersVisible = False
        '
        'DataGridTableStyle101
        '
        Me.DataGridTableStyle101.DataGrid = Me.GrDocs
        Me.DataGridTableStyle101.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle101.RowHeadersVisible = False
        '
        'DataGridTableStyle98
        '
        Me.DataGridTableStyle98.DataGrid = Me.GrDocs
        Me.DataGridTableStyle98.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle98.RowHeadersVisible = False
        '
        'DataGridTableStyle95
        '
        Me.DataGridTableStyle95.DataGrid = Me.GrDocs
        Me.DataGridTableStyle95.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle95.RowHeadersVisible = False
        '
        'DataGridTableStyle92
        '
        Me.DataGridTableStyle92.DataGrid = Me.GrDocs
        Me.DataGridTableStyle92.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle92.RowHeadersVisible = False
        '
        'DataGridTableStyle89
        '
        Me.DataGridTableStyle89.DataGrid = Me.GrDocs
        Me.DataGridTableStyle89.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle89.RowHeadersVisible = False
        '
        'DataGridTableStyle86
        '
        Me.DataGridTableStyle86.DataGrid = Me.GrDocs
        Me.DataGridTableStyle86.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle86.RowHeadersVisible = False
        '
        'DataGridTableStyle83
        '
        Me.DataGridTableStyle83.DataGrid = Me.GrDocs
        Me.DataGridTableStyle83.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle83.RowHeadersVisible = False
        '
        'DataGridTableStyle80
        '
        Me.DataGridTableStyle80.DataGrid = Me.GrDocs
        Me.DataGridTableStyle80.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle80.RowHeadersVisible = False
        '
        'DataGridTableStyle77
        '
        Me.DataGridTableStyle77.DataGrid = Me.GrDocs
        Me.DataGridTableStyle77.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle77.RowHeadersVisible = False
        '
        'DataGridTableStyle74
        '
        Me.DataGridTableStyle74.DataGrid = Me.GrDocs
        Me.DataGridTableStyle74.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle74.RowHeadersVisible = False
        '
        'DataGridTableStyle71
        '
        Me.DataGridTableStyle71.DataGrid = Me.GrDocs
        Me.DataGridTableStyle71.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle71.RowHeadersVisible = False
        '
        'DataGridTableStyle68
        '
        Me.DataGridTableStyle68.DataGrid = Me.GrDocs
        Me.DataGridTableStyle68.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle68.RowHeadersVisible = False
        '
        'DataGridTableStyle65
        '
        Me.DataGridTableStyle65.DataGrid = Me.GrDocs
        Me.DataGridTableStyle65.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle65.RowHeadersVisible = False
        '
        'DataGridTableStyle62
        '
        Me.DataGridTableStyle62.DataGrid = Me.GrDocs
        Me.DataGridTableStyle62.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle62.RowHeadersVisible = False
        '
        'DataGridTableStyle59
        '
        Me.DataGridTableStyle59.DataGrid = Me.GrDocs
        Me.DataGridTableStyle59.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle59.RowHeadersVisible = False
        '
        'DataGridTableStyle56
        '
        Me.DataGridTableStyle56.DataGrid = Me.GrDocs
        Me.DataGridTableStyle56.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle56.RowHeadersVisible = False
        '
        'DataGridTableStyle53
        '
        Me.DataGridTableStyle53.DataGrid = Me.GrDocs
        Me.DataGridTableStyle53.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle53.RowHeadersVisible = False
        '
        'DataGridTableStyle50
        '
        Me.DataGridTableStyle50.DataGrid = Me.GrDocs
        Me.DataGridTableStyle50.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle50.RowHeadersVisible = False
        '
        'DataGridTableStyle47
        '
        Me.DataGridTableStyle47.DataGrid = Me.GrDocs
        Me.DataGridTableStyle47.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle47.RowHeadersVisible = False
        '
        'DataGridTableStyle44
        '
        Me.DataGridTableStyle44.DataGrid = Me.GrDocs
        Me.DataGridTableStyle44.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle44.RowHeadersVisible = False
        '
        'DataGridTableStyle41
        '
        Me.DataGridTableStyle41.DataGrid = Me.GrDocs
        Me.DataGridTableStyle41.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle41.RowHeadersVisible = False
        '
        'DataGridTableStyle38
        '
        Me.DataGridTableStyle38.DataGrid = Me.GrDocs
        Me.DataGridTableStyle38.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle38.RowHeadersVisible = False
        '
        'DataGridTableStyle35
        '
        Me.DataGridTableStyle35.DataGrid = Me.GrDocs
        Me.DataGridTableStyle35.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle35.RowHeadersVisible = False
        '
        'DataGridTableStyle32
        '
        Me.DataGridTableStyle32.DataGrid = Me.GrDocs
        Me.DataGridTableStyle32.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle32.RowHeadersVisible = False
        '
        'DataGridTableStyle29
        '
        Me.DataGridTableStyle29.DataGrid = Me.GrDocs
        Me.DataGridTableStyle29.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle29.RowHeadersVisible = False
        '
        'DataGridTableStyle26
        '
        Me.DataGridTableStyle26.DataGrid = Me.GrDocs
        Me.DataGridTableStyle26.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle26.RowHeadersVisible = False
        '
        'DataGridTableStyle23
        '
        Me.DataGridTableStyle23.DataGrid = Me.GrDocs
        Me.DataGridTableStyle23.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle23.RowHeadersVisible = False
        '
        'DataGridTableStyle20
        '
        Me.DataGridTableStyle20.DataGrid = Me.GrDocs
        Me.DataGridTableStyle20.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle20.RowHeadersVisible = False
        '
        'DataGridTableStyle17
        '
        Me.DataGridTableStyle17.DataGrid = Me.GrDocs
        Me.DataGridTableStyle17.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle17.RowHeadersVisible = False
        '
        'DataGridTableStyle14
        '
        Me.DataGridTableStyle14.DataGrid = Me.GrDocs
        Me.DataGridTableStyle14.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle14.RowHeadersVisible = False
        '
        'DataGridTableStyle11
        '
        Me.DataGridTableStyle11.DataGrid = Me.GrDocs
        Me.DataGridTableStyle11.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle11.RowHeadersVisible = False
        '
        'DataGridTableStyle8
        '
        Me.DataGridTableStyle8.DataGrid = Me.GrDocs
        Me.DataGridTableStyle8.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle8.RowHeadersVisible = False
        '
        'DataGridTableStyle5
        '
        Me.DataGridTableStyle5.DataGrid = Me.GrDocs
        Me.DataGridTableStyle5.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle5.RowHeadersVisible = False
        '
        'DataGridTableStyle3
        '
        Me.DataGridTableStyle3.DataGrid = Me.GrDocs
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.RowHeadersVisible = False
        '
        'BtOpenDoc
        '
        Me.BtOpenDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtOpenDoc.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOpenDoc.Hint = ""
        Me.BtOpenDoc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOpenDoc.Location = New System.Drawing.Point(15, 264)
        Me.BtOpenDoc.Name = "BtOpenDoc"
        Me.BtOpenDoc.Size = New System.Drawing.Size(90, 25)
        Me.BtOpenDoc.TabIndex = 39
        Me.BtOpenDoc.Text = "Open"
        Me.BtOpenDoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 146)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(505, 153)
        Me.SpBox1.TabIndex = 37
        Me.SpBox1.TabStop = False
        '
        'TxNote
        '
        Me.TxNote.AcceptsTab = True
        Me.TxNote.Location = New System.Drawing.Point(15, 16)
        Me.TxNote.Name = "TxNote"
        Me.TxNote.Size = New System.Drawing.Size(485, 95)
        Me.TxNote.TabIndex = 11
        Me.TxNote.Text = ""
        '
        'BxTab31
        '
        Me.BxTab31.Location = New System.Drawing.Point(5, 6)
        Me.BxTab31.Name = "BxTab31"
        Me.BxTab31.Size = New System.Drawing.Size(505, 115)
        Me.BxTab31.TabIndex = 2
        Me.BxTab31.TabStop = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GridClosedClaims)
        Me.TabPage4.Controls.Add(Me.BtEditClaims)
        Me.TabPage4.Location = New System.Drawing.Point(4, 43)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(519, 307)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "C&losed Claims"
        '
        'GridClosedClaims
        '
        Me.GridClosedClaims.AllowUserToAddRows = False
        Me.GridClosedClaims.AllowUserToDeleteRows = False
        Me.GridClosedClaims.AllowUserToOrderColumns = True
        Me.GridClosedClaims.AllowUserToResizeRows = False
        Me.GridClosedClaims.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridClosedClaims.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridClosedClaims.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridClosedClaims.IsReadOnly = False
        Me.GridClosedClaims.Location = New System.Drawing.Point(4, 3)
        Me.GridClosedClaims.MultiSelect = False
        Me.GridClosedClaims.Name = "GridClosedClaims"
        Me.GridClosedClaims.ReadOnly = True
        Me.GridClosedClaims.RowHeadersVisible = False
        Me.GridClosedClaims.RowTemplate.Height = 18
        Me.GridClosedClaims.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridClosedClaims.ShowCellToolTips = False
        Me.GridClosedClaims.Size = New System.Drawing.Size(509, 267)
        Me.GridClosedClaims.TabIndex = 13
        '
        'BtEditClaims
        '
        Me.BtEditClaims.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEditClaims.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEditClaims.Hint = ""
        Me.BtEditClaims.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEditClaims.Location = New System.Drawing.Point(444, 276)
        Me.BtEditClaims.Name = "BtEditClaims"
        Me.BtEditClaims.Size = New System.Drawing.Size(70, 25)
        Me.BtEditClaims.TabIndex = 12
        Me.BtEditClaims.Text = "&Edit"
        Me.BtEditClaims.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.BsGroupBox4)
        Me.TabPage5.Controls.Add(Me.BsGroupBox3)
        Me.TabPage5.Location = New System.Drawing.Point(4, 43)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(519, 307)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "&Defaults"
        '
        'BsGroupBox4
        '
        Me.BsGroupBox4.Controls.Add(Me.ChChargeIntRate)
        Me.BsGroupBox4.Controls.Add(Me.ChChargeFilingFee)
        Me.BsGroupBox4.Controls.Add(Me.Label23)
        Me.BsGroupBox4.Location = New System.Drawing.Point(5, 246)
        Me.BsGroupBox4.Name = "BsGroupBox4"
        Me.BsGroupBox4.Size = New System.Drawing.Size(514, 55)
        Me.BsGroupBox4.TabIndex = 120
        Me.BsGroupBox4.TabStop = False
        '
        'ChChargeIntRate
        '
        Me.ChChargeIntRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChChargeIntRate.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChChargeIntRate.Location = New System.Drawing.Point(122, 19)
        Me.ChChargeIntRate.Name = "ChChargeIntRate"
        Me.ChChargeIntRate.Size = New System.Drawing.Size(158, 19)
        Me.ChChargeIntRate.TabIndex = 107
        Me.ChChargeIntRate.Text = "Do not charge Interest"
        Me.ChChargeIntRate.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'ChChargeFilingFee
        '
        Me.ChChargeFilingFee.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChChargeFilingFee.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChChargeFilingFee.Location = New System.Drawing.Point(294, 19)
        Me.ChChargeFilingFee.Name = "ChChargeFilingFee"
        Me.ChChargeFilingFee.Size = New System.Drawing.Size(166, 19)
        Me.ChChargeFilingFee.TabIndex = 108
        Me.ChChargeFilingFee.Text = "Do not charge Filing Fee"
        Me.ChChargeFilingFee.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(27, 15)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(60, 23)
        Me.Label23.TabIndex = 109
        Me.Label23.Text = "Charges :"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsGroupBox3
        '
        Me.BsGroupBox3.Controls.Add(Me.TxCasualityNumber)
        Me.BsGroupBox3.Controls.Add(Me.Label37)
        Me.BsGroupBox3.Controls.Add(Me.TxWeight)
        Me.BsGroupBox3.Controls.Add(Me.TxHeight)
        Me.BsGroupBox3.Controls.Add(Me.Label36)
        Me.BsGroupBox3.Controls.Add(Me.Label11)
        Me.BsGroupBox3.Controls.Add(Me.Label10)
        Me.BsGroupBox3.Controls.Add(Me.CmCurrentIllnessQualifier)
        Me.BsGroupBox3.Controls.Add(Me.CmStates)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel40)
        Me.BsGroupBox3.Controls.Add(Me.TxLastseen)
        Me.BsGroupBox3.Controls.Add(Me.CmOtherProvider)
        Me.BsGroupBox3.Controls.Add(Me.Label8)
        Me.BsGroupBox3.Controls.Add(Me.LbSupPhys)
        Me.BsGroupBox3.Controls.Add(Me.Label9)
        Me.BsGroupBox3.Controls.Add(Me.TxRecallNote)
        Me.BsGroupBox3.Controls.Add(Me.CmCondition)
        Me.BsGroupBox3.Controls.Add(Me.Label13)
        Me.BsGroupBox3.Controls.Add(Me.TxCurIllness)
        Me.BsGroupBox3.Controls.Add(Me.Label12)
        Me.BsGroupBox3.Controls.Add(Me.LbPriorAut)
        Me.BsGroupBox3.Controls.Add(Me.CmPriorAut)
        Me.BsGroupBox3.Controls.Add(Me.TxMedicalRecordNo)
        Me.BsGroupBox3.Controls.Add(Me.LbBox19)
        Me.BsGroupBox3.Controls.Add(Me.Label22)
        Me.BsGroupBox3.Controls.Add(Me.TxBox19)
        Me.BsGroupBox3.Controls.Add(Me.Label14)
        Me.BsGroupBox3.Controls.Add(Me.TxLocDate)
        Me.BsGroupBox3.Controls.Add(Me.TxRecall)
        Me.BsGroupBox3.Controls.Add(Me.LbDate)
        Me.BsGroupBox3.Location = New System.Drawing.Point(5, 4)
        Me.BsGroupBox3.Name = "BsGroupBox3"
        Me.BsGroupBox3.Size = New System.Drawing.Size(511, 240)
        Me.BsGroupBox3.TabIndex = 119
        Me.BsGroupBox3.TabStop = False
        '
        'TxCasualityNumber
        '
        Me.TxCasualityNumber.IsGreenEmptyAlways = False
        Me.TxCasualityNumber.IsMandatory = False
        Me.TxCasualityNumber.Location = New System.Drawing.Point(382, 45)
        Me.TxCasualityNumber.MaxLength = 30
        Me.TxCasualityNumber.Name = "TxCasualityNumber"
        Me.TxCasualityNumber.Size = New System.Drawing.Size(123, 20)
        Me.TxCasualityNumber.TabIndex = 6
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(319, 44)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(70, 23)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = "Casuality#:"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxWeight
        '
        Me.TxWeight.ExcludeMaskFromValue = False
        Me.TxWeight.InputMask = "###0.00"
        Me.TxWeight.Location = New System.Drawing.Point(404, 190)
        Me.TxWeight.Name = "TxWeight"
        Me.TxWeight.Size = New System.Drawing.Size(56, 20)
        Me.TxWeight.TabIndex = 22
        Me.TxWeight.Text = "   0.00"
        Me.TxWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxWeight.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxHeight
        '
        Me.TxHeight.ExcludeMaskFromValue = False
        Me.TxHeight.InputMask = "###0.00"
        Me.TxHeight.Location = New System.Drawing.Point(404, 159)
        Me.TxHeight.Name = "TxHeight"
        Me.TxHeight.Size = New System.Drawing.Size(56, 20)
        Me.TxHeight.TabIndex = 20
        Me.TxHeight.Text = "   0.00"
        Me.TxHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxHeight.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(338, 188)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(58, 23)
        Me.Label36.TabIndex = 21
        Me.Label36.Text = "Weight"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(340, 157)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(58, 23)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Height"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(17, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(105, 23)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Condition related to"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmCurrentIllnessQualifier
        '
        Me.CmCurrentIllnessQualifier.AllowAddItem = False
        Me.CmCurrentIllnessQualifier.AllowAllProviders = False
        Me.CmCurrentIllnessQualifier.AllowDrop = True
        Me.CmCurrentIllnessQualifier.AllowEditItem = False
        Me.CmCurrentIllnessQualifier.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCurrentIllnessQualifier.FormattingEnabled = True
        Me.CmCurrentIllnessQualifier.IntegralHeight = False
        Me.CmCurrentIllnessQualifier.IsGreenEmptyAlways = False
        Me.CmCurrentIllnessQualifier.IsMandatory = False
        Me.CmCurrentIllnessQualifier.Location = New System.Drawing.Point(420, 74)
        Me.CmCurrentIllnessQualifier.Name = "CmCurrentIllnessQualifier"
        Me.CmCurrentIllnessQualifier.Size = New System.Drawing.Size(70, 21)
        Me.CmCurrentIllnessQualifier.TabIndex = 11
        '
        'CmStates
        '
        Me.CmStates.AllowAddItem = False
        Me.CmStates.AllowAllProviders = False
        Me.CmStates.AllowDrop = True
        Me.CmStates.AllowEditItem = False
        Me.CmStates.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmStates.IntegralHeight = False
        Me.CmStates.IsGreenEmptyAlways = False
        Me.CmStates.IsMandatory = False
        Me.CmStates.Location = New System.Drawing.Point(122, 46)
        Me.CmStates.Name = "CmStates"
        Me.CmStates.Size = New System.Drawing.Size(75, 21)
        Me.CmStates.TabIndex = 2
        '
        'BsLabel40
        '
        Me.BsLabel40.Location = New System.Drawing.Point(369, 75)
        Me.BsLabel40.Name = "BsLabel40"
        Me.BsLabel40.Size = New System.Drawing.Size(50, 20)
        Me.BsLabel40.TabIndex = 10
        Me.BsLabel40.Text = "Qualifier"
        Me.BsLabel40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxLastseen
        '
        Me.TxLastseen.ExcludeMaskFromValue = False
        Me.TxLastseen.IsGreenEmptyAlways = False
        Me.TxLastseen.IsMandatory = False
        Me.TxLastseen.Location = New System.Drawing.Point(122, 76)
        Me.TxLastseen.Name = "TxLastseen"
        Me.TxLastseen.Size = New System.Drawing.Size(70, 20)
        Me.TxLastseen.TabIndex = 7
        Me.TxLastseen.Text = "01/01/0001"
        Me.TxLastseen.Value = New Date(CType(0, Long))
        '
        'CmOtherProvider
        '
        Me.CmOtherProvider.AllowAddItem = False
        Me.CmOtherProvider.AllowAllProviders = True
        Me.CmOtherProvider.AllowDrop = True
        Me.CmOtherProvider.AllowEditItem = False
        Me.CmOtherProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOtherProvider.FormattingEnabled = True
        Me.CmOtherProvider.IntegralHeight = False
        Me.CmOtherProvider.IsGreenEmptyAlways = False
        Me.CmOtherProvider.IsMandatory = False
        Me.CmOtherProvider.Location = New System.Drawing.Point(122, 190)
        Me.CmOtherProvider.Name = "CmOtherProvider"
        Me.CmOtherProvider.Size = New System.Drawing.Size(210, 21)
        Me.CmOtherProvider.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(17, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 23)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Which State"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbSupPhys
        '
        Me.LbSupPhys.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.LbSupPhys.Location = New System.Drawing.Point(17, 182)
        Me.LbSupPhys.Name = "LbSupPhys"
        Me.LbSupPhys.Size = New System.Drawing.Size(94, 34)
        Me.LbSupPhys.TabIndex = 112
        Me.LbSupPhys.Text = "Supervising Physician"
        Me.LbSupPhys.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(17, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 23)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Date last Seen"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxRecallNote
        '
        Me.TxRecallNote.IsGreenEmptyAlways = False
        Me.TxRecallNote.IsMandatory = False
        Me.TxRecallNote.Location = New System.Drawing.Point(283, 105)
        Me.TxRecallNote.MaxLength = 80
        Me.TxRecallNote.Name = "TxRecallNote"
        Me.TxRecallNote.Size = New System.Drawing.Size(177, 20)
        Me.TxRecallNote.TabIndex = 15
        '
        'CmCondition
        '
        Me.CmCondition.AllowAddItem = False
        Me.CmCondition.AllowAllProviders = False
        Me.CmCondition.AllowDrop = True
        Me.CmCondition.AllowEditItem = False
        Me.CmCondition.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCondition.IntegralHeight = False
        Me.CmCondition.IsGreenEmptyAlways = False
        Me.CmCondition.IsMandatory = False
        Me.CmCondition.Location = New System.Drawing.Point(122, 16)
        Me.CmCondition.Name = "CmCondition"
        Me.CmCondition.Size = New System.Drawing.Size(165, 21)
        Me.CmCondition.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(202, 103)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(75, 23)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "Recall Note"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCurIllness
        '
        Me.TxCurIllness.ExcludeMaskFromValue = False
        Me.TxCurIllness.IsGreenEmptyAlways = False
        Me.TxCurIllness.IsMandatory = False
        Me.TxCurIllness.Location = New System.Drawing.Point(283, 76)
        Me.TxCurIllness.Name = "TxCurIllness"
        Me.TxCurIllness.Size = New System.Drawing.Size(70, 20)
    End Sub

End Class
