Imports MySql.Data.MySqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrPurchase
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPurchase))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Lb1 = New System.Windows.Forms.Label()
        Me.Lb2 = New System.Windows.Forms.Label()
        Me.Lb3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LnkWebsite = New System.Windows.Forms.LinkLabel()
        Me.BtRegister = New RalmeVio.BtZentevel()
        Me.BtRunDemo = New RalmeVio.BtZentevel()
        Me.BtPurchase = New RalmeVio.BtZentevel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources._180_46
        Me.PictureBox1.Location = New System.Drawing.Point(32, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(362, 107)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'Lb1
        '
        Me.Lb1.Font = New System.Drawing.Font("Lucida Bright", 10.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb1.Location = New System.Drawing.Point(6, 129)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(414, 23)
        Me.Lb1.TabIndex = 3
        Me.Lb1.Text = "Label1"
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lb2
        '
        Me.Lb2.Font = New System.Drawing.Font("Lucida Bright", 10.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lb2.Location = New System.Drawing.Point(6, 158)
        Me.Lb2.Name = "Lb2"
        Me.Lb2.Size = New System.Drawing.Size(414, 23)
        Me.Lb2.TabIndex = 4
        Me.Lb2.Text = "Label2"
        Me.Lb2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lb3
        '
        Me.Lb3.AutoSize = True
        Me.Lb3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb3.Location = New System.Drawing.Point(17, 236)
        Me.Lb3.Name = "Lb3"
        Me.Lb3.Size = New System.Drawing.Size(180, 20)
        Me.Lb3.TabIndex = 5
        Me.Lb3.Text = "Call us @ 800-555-0100"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LnkWebsite)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.Lb1)
        Me.GroupBox1.Controls.Add(Me.Lb2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 215)
        Me.GroupBox1.TabIndex = 94
        Me.GroupBox1.TabStop = False
        '
        'LnkWebsite
        '
        Me.LnkWebsite.AutoSize = True
        Me.LnkWebsite.Location = New System.Drawing.Point(163, 190)
        Me.LnkWebsite.Name = "LnkWebsite"
        Me.LnkWebsite.Size = New System.Drawing.Size(101, 13)
        Me.LnkWebsite.TabIndex = 5
        Me.LnkWebsite.TabStop = True
        Me.LnkWebsite.Text = "www.vendor.example"
        '
        'BtRegister
        '
        Me.BtRegister.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtRegister.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRegister.Hint = ""
        Me.BtRegister.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRegister.Location = New System.Drawing.Point(284, 233)
        Me.BtRegister.Name = "BtRegister"
        Me.BtRegister.Size = New System.Drawing.Size(75, 23)
        Me.BtRegister.TabIndex = 92
        Me.BtRegister.Text = "&Register"
        Me.BtRegister.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtRunDemo
        '
        Me.BtRunDemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtRunDemo.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRunDemo.Hint = ""
        Me.BtRunDemo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRunDemo.Location = New System.Drawing.Point(364, 233)
        Me.BtRunDemo.Name = "BtRunDemo"
        Me.BtRunDemo.Size = New System.Drawing.Size(75, 23)
        Me.BtRunDemo.TabIndex = 93
        Me.BtRunDemo.Text = "Run &Demo"
        Me.BtRunDemo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPurchase
        '
        Me.BtPurchase.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtPurchase.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPurchase.Hint = ""
        Me.BtPurchase.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPurchase.Location = New System.Drawing.Point(204, 233)
        Me.BtPurchase.Name = "BtPurchase"
        Me.BtPurchase.Size = New System.Drawing.Size(75, 23)
        Me.BtPurchase.TabIndex = 91
        Me.BtPurchase.Text = "&Purchase"
        Me.BtPurchase.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrPurchase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(450, 269)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtRegister)
        Me.Controls.Add(Me.Lb3)
        Me.Controls.Add(Me.BtRunDemo)
        Me.Controls.Add(Me.BtPurchase)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrPurchase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtPurchase As BtZentevel
    Friend WithEvents BtRunDemo As BtZentevel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Lb1 As System.Windows.Forms.Label
    Friend WithEvents Lb2 As System.Windows.Forms.Label
    Friend WithEvents Lb3 As System.Windows.Forms.Label
    Friend WithEvents BtRegister As BtZentevel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LnkWebsite As System.Windows.Forms.LinkLabel
    Private WithEvents LnkScheduleDemo As System.Windows.Forms.LinkLabel
    Private WithEvents LnkPurchase As System.Windows.Forms.LinkLabel
    Private WithEvents LnkActivate As System.Windows.Forms.LinkLabel
    Private WithEvents LnkOnlineDemo As System.Windows.Forms.LinkLabel
    Private LbActionSeparator1 As System.Windows.Forms.Label
    Private LbActionSeparator2 As System.Windows.Forms.Label
    Private LbGuidance As System.Windows.Forms.Label
    Private LbValue As System.Windows.Forms.Label
    Private LbReady As System.Windows.Forms.Label
    Private LbEvaluationSwitch As System.Windows.Forms.Label
    Private FeatureTiles As System.Collections.Generic.List(Of System.Windows.Forms.Panel)
    Private FeatureTileLabels As System.Collections.Generic.List(Of System.Windows.Forms.Label)
    Private BtQuickTour As System.Windows.Forms.Button
    Private PnlSampleChoice As System.Windows.Forms.Panel
    Private PnlPracticeChoice As System.Windows.Forms.Panel
    Private LbSampleChoiceBody As System.Windows.Forms.Label
    Private LbSampleChoiceStatus As System.Windows.Forms.Label
    Private LbPracticeChoiceBody As System.Windows.Forms.Label
    Private LbPracticeChoiceStatus As System.Windows.Forms.Label
    Private WithEvents BtSetupYourData As System.Windows.Forms.Button

End Class
