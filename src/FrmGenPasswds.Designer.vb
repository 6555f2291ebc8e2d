<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGenPasswds
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGenPasswds))
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.btnCopy = New System.Windows.Forms.Button
        Me.picReveal = New System.Windows.Forms.PictureBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.listBox1 = New System.Windows.Forms.ListBox
        Me.btnUse = New System.Windows.Forms.Button
        Me.groupBox3 = New System.Windows.Forms.GroupBox
        Me.numCharactersToPick = New System.Windows.Forms.NumericUpDown
        Me.btnGen = New System.Windows.Forms.Button
        Me.lblComplexity = New System.Windows.Forms.Label
        Me.txtSmallestNum = New System.Windows.Forms.TextBox
        Me.txtBiggestNum = New System.Windows.Forms.TextBox
        Me.lblSmallest = New System.Windows.Forms.Label
        Me.lblBiggest = New System.Windows.Forms.Label
        Me.groupBox1.SuspendLayout()
        CType(Me.picReveal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox2.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        CType(Me.numCharactersToPick, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.btnCopy)
        Me.groupBox1.Controls.Add(Me.picReveal)
        Me.groupBox1.Controls.Add(Me.txtPassword)
        Me.groupBox1.Location = New System.Drawing.Point(8, 0)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(256, 72)
        Me.groupBox1.TabIndex = 17
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Password"
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(184, 40)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(64, 24)
        Me.btnCopy.TabIndex = 24
        Me.btnCopy.Text = "Copy"
        '
        'picReveal
        '
        Me.picReveal.Image = CType(resources.GetObject("picReveal.Image"), System.Drawing.Image)
        Me.picReveal.Location = New System.Drawing.Point(192, 14)
        Me.picReveal.Name = "picReveal"
        Me.picReveal.Size = New System.Drawing.Size(48, 22)
        Me.picReveal.TabIndex = 23
        Me.picReveal.TabStop = False
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(16, 16)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.ReadOnly = True
        Me.txtPassword.Size = New System.Drawing.Size(224, 20)
        Me.txtPassword.TabIndex = 22
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.listBox1)
        Me.groupBox2.Controls.Add(Me.btnUse)
        Me.groupBox2.Location = New System.Drawing.Point(8, 96)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(256, 192)
        Me.groupBox2.TabIndex = 21
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Do you like one of these passwords? Choose it! "
        '
        'listBox1
        '
        Me.listBox1.Location = New System.Drawing.Point(8, 16)
        Me.listBox1.Name = "listBox1"
        Me.listBox1.Size = New System.Drawing.Size(240, 147)
        Me.listBox1.Sorted = True
        Me.listBox1.TabIndex = 13
        '
        'btnUse
        '
        Me.btnUse.Location = New System.Drawing.Point(160, 160)
        Me.btnUse.Name = "btnUse"
        Me.btnUse.Size = New System.Drawing.Size(88, 24)
        Me.btnUse.TabIndex = 25
        Me.btnUse.Text = "Use password"
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.numCharactersToPick)
        Me.groupBox3.Controls.Add(Me.btnGen)
        Me.groupBox3.Controls.Add(Me.lblComplexity)
        Me.groupBox3.Controls.Add(Me.txtSmallestNum)
        Me.groupBox3.Controls.Add(Me.txtBiggestNum)
        Me.groupBox3.Controls.Add(Me.lblSmallest)
        Me.groupBox3.Controls.Add(Me.lblBiggest)
        Me.groupBox3.Location = New System.Drawing.Point(8, 72)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(256, 80)
        Me.groupBox3.TabIndex = 20
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Password Generation"
        '
        'numCharactersToPick
        '
        Me.numCharactersToPick.Location = New System.Drawing.Point(16, 16)
        Me.numCharactersToPick.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numCharactersToPick.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.numCharactersToPick.Name = "numCharactersToPick"
        Me.numCharactersToPick.Size = New System.Drawing.Size(48, 20)
        Me.numCharactersToPick.TabIndex = 27
        Me.numCharactersToPick.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'btnGen
        '
        Me.btnGen.Location = New System.Drawing.Point(88, 14)
        Me.btnGen.Name = "btnGen"
        Me.btnGen.Size = New System.Drawing.Size(160, 24)
        Me.btnGen.TabIndex = 26
        Me.btnGen.Text = "Generate passwords..."
        '
        'lblComplexity
        '
        Me.lblComplexity.BackColor = System.Drawing.Color.Black
        Me.lblComplexity.ForeColor = System.Drawing.Color.LightGreen
        Me.lblComplexity.Location = New System.Drawing.Point(16, 50)
        Me.lblComplexity.Name = "lblComplexity"
        Me.lblComplexity.Size = New System.Drawing.Size(232, 20)
        Me.lblComplexity.TabIndex = 23
        Me.lblComplexity.Text = "Password complexity is 4"
        Me.lblComplexity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSmallestNum
        '
        Me.txtSmallestNum.Location = New System.Drawing.Point(64, 16)
        Me.txtSmallestNum.MaxLength = 5
        Me.txtSmallestNum.Name = "txtSmallestNum"
        Me.txtSmallestNum.Size = New System.Drawing.Size(16, 20)
        Me.txtSmallestNum.TabIndex = 20
        Me.txtSmallestNum.Text = "1"
        Me.txtSmallestNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBiggestNum
        '
        Me.txtBiggestNum.Location = New System.Drawing.Point(128, 16)
        Me.txtBiggestNum.MaxLength = 5
        Me.txtBiggestNum.Name = "txtBiggestNum"
        Me.txtBiggestNum.Size = New System.Drawing.Size(16, 20)
        Me.txtBiggestNum.TabIndex = 21
        Me.txtBiggestNum.Text = "100"
        Me.txtBiggestNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSmallest
        '
        Me.lblSmallest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSmallest.Location = New System.Drawing.Point(75, 18)
        Me.lblSmallest.Name = "lblSmallest"
        Me.lblSmallest.Size = New System.Drawing.Size(48, 16)
        Me.lblSmallest.TabIndex = 22
        Me.lblSmallest.Text = "from"
        Me.lblSmallest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBiggest
        '
        Me.lblBiggest.Location = New System.Drawing.Point(141, 18)
        Me.lblBiggest.Name = "lblBiggest"
        Me.lblBiggest.Size = New System.Drawing.Size(16, 16)
        Me.lblBiggest.TabIndex = 19
        Me.lblBiggest.Text = "to"
        Me.lblBiggest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmGenPasswds
        '
        Me.ClientSize = New System.Drawing.Size(272, 294)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmGenPasswds"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Password Generator"
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        CType(Me.picReveal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        CType(Me.numCharactersToPick, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents picReveal As System.Windows.Forms.PictureBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents listBox1 As System.Windows.Forms.ListBox
    Private WithEvents btnUse As System.Windows.Forms.Button
    Private WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents numCharactersToPick As System.Windows.Forms.NumericUpDown
    Private WithEvents btnGen As System.Windows.Forms.Button
    Private WithEvents lblComplexity As System.Windows.Forms.Label
    Private WithEvents txtSmallestNum As System.Windows.Forms.TextBox
    Private WithEvents txtBiggestNum As System.Windows.Forms.TextBox
    Private WithEvents lblSmallest As System.Windows.Forms.Label
    Private WithEvents lblBiggest As System.Windows.Forms.Label
End Class
