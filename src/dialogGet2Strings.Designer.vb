Partial Public Class dialogGet2Strings
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents LabelMessage As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents TextBoxInput1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInput2 As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents LabelStr1 As System.Windows.Forms.Label
    Friend WithEvents LabelStr2 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(dialogGet2Strings))
        Me.LabelMessage = New System.Windows.Forms.Label
        Me.TextBoxInput1 = New System.Windows.Forms.TextBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.TextBoxInput2 = New System.Windows.Forms.TextBox
        Me.LabelStr1 = New System.Windows.Forms.Label
        Me.LabelStr2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LabelMessage
        '
        Me.LabelMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.LabelMessage.Location = New System.Drawing.Point(8, 8)
        Me.LabelMessage.Name = "LabelMessage"
        Me.LabelMessage.Size = New System.Drawing.Size(380, 16)
        Me.LabelMessage.TabIndex = 0
        '
        'TextBoxInput1
        '
        Me.TextBoxInput1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.TextBoxInput1.Location = New System.Drawing.Point(76, 32)
        Me.TextBoxInput1.Name = "TextBoxInput1"
        Me.TextBoxInput1.Size = New System.Drawing.Size(312, 20)
        Me.TextBoxInput1.TabIndex = 2
        Me.TextBoxInput1.Text = ""
        '
        'ButtonOK
        '
        Me.ButtonOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.ButtonOK.Location = New System.Drawing.Point(8, 88)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(152, 24)
        Me.ButtonOK.TabIndex = 5
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.ButtonCancel.Location = New System.Drawing.Point(236, 88)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(152, 24)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.Text = "Cancel"
        '
        'TextBoxInput2
        '
        Me.TextBoxInput2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.TextBoxInput2.Location = New System.Drawing.Point(76, 60)
        Me.TextBoxInput2.Name = "TextBoxInput2"
        Me.TextBoxInput2.Size = New System.Drawing.Size(312, 20)
        Me.TextBoxInput2.TabIndex = 4
        Me.TextBoxInput2.Text = ""
        '
        'LabelStr1
        '
        Me.LabelStr1.Location = New System.Drawing.Point(8, 36)
        Me.LabelStr1.Name = "LabelStr1"
        Me.LabelStr1.Size = New System.Drawing.Size(96, 16)
        Me.LabelStr1.TabIndex = 1
        '
        'LabelStr2
        '
        Me.LabelStr2.Location = New System.Drawing.Point(8, 64)
        Me.LabelStr2.Name = "LabelStr2"
        Me.LabelStr2.Size = New System.Drawing.Size(96, 16)
        Me.LabelStr2.TabIndex = 3
        '
        'dialogGet2Strings
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(396, 119)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.TextBoxInput1)
        Me.Controls.Add(Me.LabelMessage)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.TextBoxInput2)
        Me.Controls.Add(Me.LabelStr1)
        Me.Controls.Add(Me.LabelStr2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(404, 148)
        Me.MinimumSize = New System.Drawing.Size(404, 148)
        Me.Name = "dialogGet2Strings"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "-"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
