<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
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
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItemFile = New System.Windows.Forms.MenuItem
        Me.MenuItemNew = New System.Windows.Forms.MenuItem
        Me.MenuItemOpen = New System.Windows.Forms.MenuItem
        Me.MenuItemSave = New System.Windows.Forms.MenuItem
        Me.MenuItemSaveAs = New System.Windows.Forms.MenuItem
        Me.MenuItemFileSeparator = New System.Windows.Forms.MenuItem
        Me.MenuItemExit = New System.Windows.Forms.MenuItem
        Me.MenuItemView = New System.Windows.Forms.MenuItem
        Me.MenuItemShowPasswords = New System.Windows.Forms.MenuItem
        Me.MenuItemShowCurrentPassword = New System.Windows.Forms.MenuItem
        Me.MenuItemComputers = New System.Windows.Forms.MenuItem
        Me.MenuItemImport = New System.Windows.Forms.MenuItem
        Me.MenuItemComputersSeparator1 = New System.Windows.Forms.MenuItem
        Me.MenuItemGenerate = New System.Windows.Forms.MenuItem
        Me.MenuItemAssign = New System.Windows.Forms.MenuItem
        Me.MenuItemAssignRandom = New System.Windows.Forms.MenuItem
        Me.MenuItemComputersSeparator2 = New System.Windows.Forms.MenuItem
        Me.MenuItemUpdate = New System.Windows.Forms.MenuItem
        Me.MenuItemVerify = New System.Windows.Forms.MenuItem
        Me.MenuItemUnlock = New System.Windows.Forms.MenuItem
        Me.DataGridPasswords = New System.Windows.Forms.DataGrid
        Me.DataGridTableStylePasswords = New System.Windows.Forms.DataGridTableStyle
        Me.ColumnComputer = New System.Windows.Forms.DataGridTextBoxColumn
        Me.ColumnAdminUsername = New System.Windows.Forms.DataGridTextBoxColumn
        Me.ColumnPassword = New XSBAP.DataGridTextBoxColumnPwd
        Me.ColumnUpdated = New System.Windows.Forms.DataGridTextBoxColumn
        Me.ColumnVerified = New System.Windows.Forms.DataGridTextBoxColumn
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        CType(Me.DataGridPasswords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemFile, Me.MenuItemView, Me.MenuItemComputers})
        '
        'MenuItemFile
        '
        Me.MenuItemFile.Index = 0
        Me.MenuItemFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemNew, Me.MenuItemOpen, Me.MenuItemSave, Me.MenuItemSaveAs, Me.MenuItemFileSeparator, Me.MenuItemExit})
        Me.MenuItemFile.Text = "&File"
        '
        'MenuItemNew
        '
        Me.MenuItemNew.Index = 0
        Me.MenuItemNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.MenuItemNew.Text = "&New"
        '
        'MenuItemOpen
        '
        Me.MenuItemOpen.Index = 1
        Me.MenuItemOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.MenuItemOpen.Text = "&Open..."
        '
        'MenuItemSave
        '
        Me.MenuItemSave.Index = 2
        Me.MenuItemSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuItemSave.Text = "&Save"
        '
        'MenuItemSaveAs
        '
        Me.MenuItemSaveAs.Index = 3
        Me.MenuItemSaveAs.Text = "Save &As..."
        '
        'MenuItemFileSeparator
        '
        Me.MenuItemFileSeparator.Index = 4
        Me.MenuItemFileSeparator.Text = "-"
        '
        'MenuItemExit
        '
        Me.MenuItemExit.Index = 5
        Me.MenuItemExit.Text = "E&xit"
        '
        'MenuItemView
        '
        Me.MenuItemView.Index = 1
        Me.MenuItemView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemShowPasswords, Me.MenuItemShowCurrentPassword})
        Me.MenuItemView.Text = "&View"
        '
        'MenuItemShowPasswords
        '
        Me.MenuItemShowPasswords.Index = 0
        Me.MenuItemShowPasswords.Text = "Show &passwords"
        '
        'MenuItemShowCurrentPassword
        '
        Me.MenuItemShowCurrentPassword.Index = 1
        Me.MenuItemShowCurrentPassword.Text = "Show &current row's password"
        '
        'MenuItemComputers
        '
        Me.MenuItemComputers.Index = 2
        Me.MenuItemComputers.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemImport, Me.MenuItemComputersSeparator1, Me.MenuItemGenerate, Me.MenuItemAssign, Me.MenuItemAssignRandom, Me.MenuItemComputersSeparator2, Me.MenuItemUpdate, Me.MenuItemVerify, Me.MenuItemUnlock})
        Me.MenuItemComputers.Text = "&Computers"
        '
        'MenuItemImport
        '
        Me.MenuItemImport.Index = 0
        Me.MenuItemImport.Text = "&Import computers..."
        '
        'MenuItemComputersSeparator1
        '
        Me.MenuItemComputersSeparator1.Index = 1
        Me.MenuItemComputersSeparator1.Text = "-"
        '
        'MenuItemGenerate
        '
        Me.MenuItemGenerate.Index = 2
        Me.MenuItemGenerate.Text = "&Generate password..."
        '
        'MenuItemAssign
        '
        Me.MenuItemAssign.Index = 3
        Me.MenuItemAssign.Text = "&Assign password..."
        '
        'MenuItemAssignRandom
        '
        Me.MenuItemAssignRandom.Index = 4
        Me.MenuItemAssignRandom.Text = "Assign &random passwords"
        '
        'MenuItemComputersSeparator2
        '
        Me.MenuItemComputersSeparator2.Index = 5
        Me.MenuItemComputersSeparator2.Text = "-"
        '
        'MenuItemUpdate
        '
        Me.MenuItemUpdate.Index = 6
        Me.MenuItemUpdate.Text = "&Update passwords on computers"
        '
        'MenuItemVerify
        '
        Me.MenuItemVerify.Index = 7
        Me.MenuItemVerify.Text = "&Verify passwords"
        '
        'MenuItemUnlock
        '
        Me.MenuItemUnlock.Index = 8
        Me.MenuItemUnlock.Text = "Un&lock admin accounts"
        '
        'DataGridPasswords
        '
        Me.DataGridPasswords.CaptionVisible = False
        Me.DataGridPasswords.DataMember = ""
        Me.DataGridPasswords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridPasswords.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridPasswords.Location = New System.Drawing.Point(0, 0)
        Me.DataGridPasswords.Name = "DataGridPasswords"
        Me.DataGridPasswords.Size = New System.Drawing.Size(592, 353)
        Me.DataGridPasswords.TabIndex = 0
        Me.DataGridPasswords.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStylePasswords})
        '
        'DataGridTableStylePasswords
        '
        Me.DataGridTableStylePasswords.DataGrid = Me.DataGridPasswords
        Me.DataGridTableStylePasswords.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.ColumnComputer, Me.ColumnAdminUsername, Me.ColumnPassword, Me.ColumnUpdated, Me.ColumnVerified})
        Me.DataGridTableStylePasswords.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStylePasswords.MappingName = "Passwords"
        '
        'ColumnComputer
        '
        Me.ColumnComputer.HeaderText = "Computer"
        Me.ColumnComputer.MappingName = "Computer"
        Me.ColumnComputer.NullText = ""
        Me.ColumnComputer.Width = 140
        '
        'ColumnAdminUsername
        '
        Me.ColumnAdminUsername.HeaderText = "Admin Username"
        Me.ColumnAdminUsername.MappingName = "Admin Username"
        Me.ColumnAdminUsername.NullText = ""
        Me.ColumnAdminUsername.Width = 120
        '
        'ColumnPassword
        '
        Me.ColumnPassword.HeaderText = "Password"
        Me.ColumnPassword.MappingName = "Password"
        Me.ColumnPassword.NullText = "<Empty>"
        Me.ColumnPassword.Width = 120
        '
        'ColumnUpdated
        '
        Me.ColumnUpdated.HeaderText = "Updated"
        Me.ColumnUpdated.MappingName = "Updated"
        Me.ColumnUpdated.NullText = ""
        Me.ColumnUpdated.Width = 80
        '
        'ColumnVerified
        '
        Me.ColumnVerified.HeaderText = "Verified"
        Me.ColumnVerified.MappingName = "Verified"
        Me.ColumnVerified.NullText = ""
        Me.ColumnVerified.Width = 80
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "xspwd"
        Me.OpenFileDialog1.Filter = "Password files (*.xspwd)|*.xspwd|All files (*.*)|*.*"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "xspwd"
        Me.SaveFileDialog1.Filter = "Password files (*.xspwd)|*.xspwd|All files (*.*)|*.*"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 353)
        Me.Controls.Add(Me.DataGridPasswords)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XSBAP"
        CType(Me.DataGridPasswords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItemFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemNew As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemOpen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemFileSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemShowPasswords As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemShowCurrentPassword As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemComputers As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemImport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemComputersSeparator1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemGenerate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemAssign As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemAssignRandom As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemComputersSeparator2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemVerify As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUnlock As System.Windows.Forms.MenuItem
    Friend WithEvents DataGridPasswords As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStylePasswords As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents ColumnComputer As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ColumnAdminUsername As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ColumnPassword As XSBAP.DataGridTextBoxColumnPwd
    Friend WithEvents ColumnUpdated As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ColumnVerified As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
