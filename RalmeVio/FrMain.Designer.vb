Partial Class FrMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents TimerTodoList As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents BtTraceClear As BtZentevel
    Friend WithEvents BtTraceHide As BtZentevel
    Friend WithEvents LvTrace As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtTraceSave As BtZentevel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrMain))
        Me.Timer1 = New System.Timers.Timer()
        Me.LvTrace = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TimerTodoList = New System.Windows.Forms.Timer(Me.components)
        Me.BtTraceSave = New BtZentevel()
        Me.BtTraceClear = New BtZentevel()
        Me.BtTraceHide = New BtZentevel()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.SynchronizingObject = Me
        '
        'LvTrace
        '
        Me.LvTrace.AutoArrange = False
        Me.LvTrace.BackColor = System.Drawing.Color.White
        Me.LvTrace.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.LvTrace.FullRowSelect = True
        Me.LvTrace.GridLines = True
        Me.LvTrace.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LvTrace.Location = New System.Drawing.Point(10, 30)
        Me.LvTrace.MultiSelect = False
        Me.LvTrace.Name = "LvTrace"
        Me.LvTrace.Size = New System.Drawing.Size(55, 40)
        Me.LvTrace.TabIndex = 4
        Me.LvTrace.UseCompatibleStateImageBehavior = False
        Me.LvTrace.View = System.Windows.Forms.View.Details
        Me.LvTrace.Visible = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Error Messages"
        Me.ColumnHeader1.Width = 500
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Additional Information"
        Me.ColumnHeader2.Width = 150
        '
        'BtTraceSave
        '
        Me.BtTraceSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.BtTraceSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtTraceSave.Hint = ""
        Me.BtTraceSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtTraceSave.Location = New System.Drawing.Point(110, 228)
        Me.BtTraceSave.Name = "BtTraceSave"
        Me.BtTraceSave.Size = New System.Drawing.Size(95, 20)
        Me.BtTraceSave.TabIndex = 6
        Me.BtTraceSave.Text = "Save"
        Me.BtTraceSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtTraceSave.Visible = False
        '
        'BtTraceClear
        '
        Me.BtTraceClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.BtTraceClear.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtTraceClear.Hint = ""
        Me.BtTraceClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtTraceClear.Location = New System.Drawing.Point(10, 60)
        Me.BtTraceClear.Name = "BtTraceClear"
        Me.BtTraceClear.Size = New System.Drawing.Size(95, 20)
        Me.BtTraceClear.TabIndex = 2
        Me.BtTraceClear.Text = "Clear Messages"
        Me.BtTraceClear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtTraceClear.Visible = False
        '
        'BtTraceHide
        '
        Me.BtTraceHide.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.BtTraceHide.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtTraceHide.Hint = ""
        Me.BtTraceHide.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtTraceHide.Location = New System.Drawing.Point(10, 228)
        Me.BtTraceHide.Name = "BtTraceHide"
        Me.BtTraceHide.Size = New System.Drawing.Size(95, 20)
        Me.BtTraceHide.TabIndex = 2
        Me.BtTraceHide.Text = "Hide"
        Me.BtTraceHide.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtTraceHide.Visible = False
        '
        'FrMain
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(914, 674)
        Me.Controls.Add(Me.BtTraceSave)
        Me.Controls.Add(Me.LvTrace)
        Me.Controls.Add(Me.BtTraceClear)
        Me.Controls.Add(Me.BtTraceHide)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "FrMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
