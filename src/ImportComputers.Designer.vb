<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportComputers
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonList As System.Windows.Forms.Button
    Friend WithEvents ListBoxComputers As System.Windows.Forms.ListBox
    Friend WithEvents ComboBoxDomains As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonImportComputers As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxAdminUsername As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonPasswordEmpty As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonPasswordRandom As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonPasswordSpecified As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxPassword As System.Windows.Forms.TextBox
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonImportComputers = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ListBoxComputers = New System.Windows.Forms.ListBox
        Me.ComboBoxDomains = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ButtonList = New System.Windows.Forms.Button
        Me.TextBoxAdminUsername = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.RadioButtonPasswordEmpty = New System.Windows.Forms.RadioButton
        Me.RadioButtonPasswordRandom = New System.Windows.Forms.RadioButton
        Me.RadioButtonPasswordSpecified = New System.Windows.Forms.RadioButton
        Me.TextBoxPassword = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Domains / Workgroups:"
        '
        'ButtonImportComputers
        '
        Me.ButtonImportComputers.Location = New System.Drawing.Point(216, 256)
        Me.ButtonImportComputers.Name = "ButtonImportComputers"
        Me.ButtonImportComputers.Size = New System.Drawing.Size(128, 23)
        Me.ButtonImportComputers.TabIndex = 11
        Me.ButtonImportComputers.Text = "Import Computer(s)"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(216, 288)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(128, 23)
        Me.ButtonCancel.TabIndex = 12
        Me.ButtonCancel.Text = "Cancel"
        '
        'ListBoxComputers
        '
        Me.ListBoxComputers.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListBoxComputers.Enabled = False
        Me.ListBoxComputers.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.ListBoxComputers.ItemHeight = 14
        Me.ListBoxComputers.Location = New System.Drawing.Point(8, 72)
        Me.ListBoxComputers.Name = "ListBoxComputers"
        Me.ListBoxComputers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxComputers.Size = New System.Drawing.Size(200, 242)
        Me.ListBoxComputers.TabIndex = 4
        '
        'ComboBoxDomains
        '
        Me.ComboBoxDomains.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxDomains.Enabled = False
        Me.ComboBoxDomains.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.ComboBoxDomains.Location = New System.Drawing.Point(8, 24)
        Me.ComboBoxDomains.Name = "ComboBoxDomains"
        Me.ComboBoxDomains.Size = New System.Drawing.Size(144, 22)
        Me.ComboBoxDomains.Sorted = True
        Me.ComboBoxDomains.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Servers:"
        '
        'ButtonList
        '
        Me.ButtonList.Enabled = False
        Me.ButtonList.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ButtonList.Location = New System.Drawing.Point(152, 24)
        Me.ButtonList.Name = "ButtonList"
        Me.ButtonList.Size = New System.Drawing.Size(56, 24)
        Me.ButtonList.TabIndex = 2
        Me.ButtonList.Text = "List..."
        '
        'TextBoxAdminUsername
        '
        Me.TextBoxAdminUsername.Location = New System.Drawing.Point(216, 88)
        Me.TextBoxAdminUsername.Name = "TextBoxAdminUsername"
        Me.TextBoxAdminUsername.TabIndex = 13
        Me.TextBoxAdminUsername.Text = "Administrator"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(216, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Admin Username:"
        '
        'RadioButtonPasswordEmpty
        '
        Me.RadioButtonPasswordEmpty.Checked = True
        Me.RadioButtonPasswordEmpty.Location = New System.Drawing.Point(224, 152)
        Me.RadioButtonPasswordEmpty.Name = "RadioButtonPasswordEmpty"
        Me.RadioButtonPasswordEmpty.Size = New System.Drawing.Size(96, 16)
        Me.RadioButtonPasswordEmpty.TabIndex = 15
        Me.RadioButtonPasswordEmpty.TabStop = True
        Me.RadioButtonPasswordEmpty.Text = "Empty"
        '
        'RadioButtonPasswordRandom
        '
        Me.RadioButtonPasswordRandom.Location = New System.Drawing.Point(224, 176)
        Me.RadioButtonPasswordRandom.Name = "RadioButtonPasswordRandom"
        Me.RadioButtonPasswordRandom.Size = New System.Drawing.Size(96, 16)
        Me.RadioButtonPasswordRandom.TabIndex = 15
        Me.RadioButtonPasswordRandom.Text = "Random"
        '
        'RadioButtonPasswordSpecified
        '
        Me.RadioButtonPasswordSpecified.Location = New System.Drawing.Point(224, 200)
        Me.RadioButtonPasswordSpecified.Name = "RadioButtonPasswordSpecified"
        Me.RadioButtonPasswordSpecified.Size = New System.Drawing.Size(96, 16)
        Me.RadioButtonPasswordSpecified.TabIndex = 15
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Location = New System.Drawing.Point(240, 200)
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxPassword.TabIndex = 13
        Me.TextBoxPassword.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(216, 128)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(136, 100)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Password"
        '
        'ImportComputers
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(360, 323)
        Me.ControlBox = False
        Me.Controls.Add(Me.TextBoxPassword)
        Me.Controls.Add(Me.RadioButtonPasswordEmpty)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxAdminUsername)
        Me.Controls.Add(Me.ButtonList)
        Me.Controls.Add(Me.ComboBoxDomains)
        Me.Controls.Add(Me.ListBoxComputers)
        Me.Controls.Add(Me.ButtonImportComputers)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RadioButtonPasswordRandom)
        Me.Controls.Add(Me.RadioButtonPasswordSpecified)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximumSize = New System.Drawing.Size(368, 352)
        Me.MinimumSize = New System.Drawing.Size(368, 352)
        Me.Name = "ImportComputers"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Managed Server(s)"
        Me.ResumeLayout(False)

    End Sub

End Class
