Partial Public Class FrmGenPasswds

#Region "frmGenPasswd Form level vars"
#End Region 'Form level variables
#Region "frmGenPasswd Form events"
    Private Sub FrmGenPasswds_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' revealPW lives in the globals module, so the masked or revealed state carries over each
        ' time this form opens.
        Me.txtPassword.UseSystemPasswordChar = Not globals.revealPW
        Me.btnGen_Click(sender, e)
    End Sub 'frmGenPasswd_Load
    Private Sub revealPicBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picReveal.Click
        globals.revealPW = Not globals.revealPW
        Me.txtPassword.UseSystemPasswordChar = Not globals.revealPW
    End Sub 'revealPicBox_Click

    Private Sub btnGen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGen.Click
        Dim pwToAdd As String
        Dim complexity As Integer
        Me.listBox1.Items.Clear()
        For j As Integer = 1 To 10
            ' Both bounds come from the same control, so every password has exactly the chosen
            ' length, 8 to 20.
            pwToAdd = globals.randomPW(CInt(numCharactersToPick.Value), CInt(Me.numCharactersToPick.Value))
            'Check the password to see if it is already in the list - if so, create a new password

            'Check for the pwToAdd being in the listBox1 already
            If Me.listBox1.FindString(pwToAdd) = -1 Then
                Me.listBox1.Items.Add(pwToAdd)
                ' The list is sorted, so Count - 1 is the last item in sort order, not always the
                ' new one; selecting it fills txtPassword.
                Me.listBox1.SetSelected(Me.listBox1.Items.Count - 1, True)
            Else 'pwToAdd is already in the list
                ' FindString matches a prefix and ignores case, so at equal length a password that
                ' differs only in case is also retried.
                j -= 1 'Decrement the counter so we get a new password.
            End If

        Next
        Me.txtPassword.Text = Me.listBox1.Items(Me.listBox1.SelectedIndex).ToString()
        complexity = globals.checkComplexity(Me.txtPassword.Text)
        Me.lblComplexity.Text = "Password complexity is " & complexity.ToString()
    End Sub 'btnGen_Click

    Private Sub listBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBox1.SelectedIndexChanged
        Dim complexity As Integer
        ' SelectedIndex is -1 while nothing is selected, such as after the list is cleared.
        If Me.listBox1.SelectedIndex >= 0 Then
            Me.txtPassword.Text = Me.listBox1.Items(Me.listBox1.SelectedIndex).ToString()
            complexity = globals.checkComplexity(Me.txtPassword.Text)
            Me.lblComplexity.Text = "Password complexity is " & complexity.ToString()
        End If
    End Sub 'listBox1_SelectedIndexChanged

    Private Sub btnUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUse.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub 'btnUse_Click

#End Region 'Form events
#Region "Form_TextChanged"
#End Region 'Form_TextChanged
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Clipboard.SetText(Me.txtPassword.Text)
    End Sub 'btnCopy_Click

End Class
