''' <summary>
''' The main window: the password table in a grid, the encrypted .xspwd files that hold it, and the
''' commands that start the other windows.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Set by Main from the first argument; Load opens it, asking its password.
    ''' </summary>
    Public commandLineFile As String = ""
    Private currentFile As String = ""
    Private currentKey() As Byte = Nothing

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Events"

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The table is global and lives as long as the program; its columns are made once.
        If TablePasswords.Columns.Count = 0 Then
            TablePasswords.TableName = DataGridTableStylePasswords.MappingName
            For Each name As String In New String() {"Computer", "Admin Username", "Password", "Updated", "Verified"}
                TablePasswords.Columns.Add(name, GetType(String))
            Next
        End If
        DataGridPasswords.SetDataBinding(TablePasswords, "")

        If commandLineFile <> "" Then
            openFile(commandLineFile)
        End If
    End Sub

    Private Sub MenuItemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemNew.Click
        TablePasswords.Clear()
        setCurrentFile("", Nothing)
    End Sub

    Private Sub MenuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemOpen.Click
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            openFile(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub MenuItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSave.Click
        ' A table that has no file yet is saved as a new one.
        If currentFile = "" Then
            MenuItemSaveAs_Click(sender, e)
        Else
            saveFile(currentFile, currentKey)
        End If
    End Sub

    Private Sub MenuItemSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSaveAs.Click
        If SaveFileDialog1.ShowDialog(Me) <> DialogResult.OK Then
            Return
        End If
        Dim password As String = askPassword("Password to encrypt " & IO.Path.GetFileName(SaveFileDialog1.FileName) & " with:")
        If password IsNot Nothing Then
            saveFile(SaveFileDialog1.FileName, keyFromPassword(password))
        End If
    End Sub

    Private Sub MenuItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemExit.Click
        Me.Close()
    End Sub

    Private Sub MenuItemView_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemView.Popup
        ' The password generator also switches revealPW, so the marks are read when the menu opens.
        MenuItemShowPasswords.Checked = revealPW
        MenuItemShowCurrentPassword.Checked = revealCurrentPW
    End Sub

    Private Sub MenuItemShowPasswords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemShowPasswords.Click
        revealPW = Not revealPW
        DataGridPasswords.Invalidate()
    End Sub

    Private Sub MenuItemShowCurrentPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemShowCurrentPassword.Click
        revealCurrentPW = Not revealCurrentPW
        revealCurrentPWRow = DataGridPasswords.CurrentRowIndex
        DataGridPasswords.Invalidate()
    End Sub

    Private Sub DataGridPasswords_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridPasswords.CurrentCellChanged
        ' The revealed row follows the current row.
        revealCurrentPWRow = DataGridPasswords.CurrentRowIndex
        If revealCurrentPW Then
            DataGridPasswords.Invalidate()
        End If
    End Sub

#End Region

#Region "Computers"

    Private Sub MenuItemImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemImport.Click
        Dim import As New ImportComputers
        import.ShowDialog(Me)
        ' Cancel leaves the list of computers empty.
        For Each computer As String In import.computers
            If import.isPasswordRandom Then
                TablePasswords.Rows.Add(computer, import.adminUsername, randomPW(8, 12))
            Else
                TablePasswords.Rows.Add(computer, import.adminUsername, import.password)
            End If
        Next
    End Sub

    Private Sub MenuItemGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemGenerate.Click
        Dim generator As New FrmGenPasswds
        Dim computers As ArrayList = selectedComputers()
        If generator.ShowDialog(Me) = DialogResult.OK Then
            showProgress(computers, Function(list) New ChPassThermo(list, generator.txtPassword.Text))
        End If
    End Sub

    Private Sub MenuItemAssign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAssign.Click
        Dim computers As ArrayList = selectedComputers()
        If computers.Count = 0 Then
            Return
        End If
        Dim dialog As New dialogGet2Strings("New password for the selected computers:", "Assign password", "Password:", "Confirm:", True)
        dialog.ShowDialog(Me)
        If dialog.isCancelled Then
            Return
        End If
        If dialog.TextBoxInput1.Text <> dialog.TextBoxInput2.Text Then
            MsgBox(New NTPassword().TranslateResultCode(NTPassword.NTPasswordERR_PasswordsDoNotMatch), MsgBoxStyle.Exclamation, "Assign password")
            Return
        End If
        showProgress(computers, Function(list) New ChPassThermo(list, dialog.TextBoxInput1.Text))
    End Sub

    Private Sub MenuItemAssignRandom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAssignRandom.Click
        showProgress(selectedComputers(), Function(list) New ChPassThermo(list))
    End Sub

    Private Sub MenuItemUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemUpdate.Click
        showProgress(selectedComputers(), Function(list) New UpdateThermo(list))
    End Sub

    Private Sub MenuItemVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemVerify.Click
        showProgress(selectedComputers(), Function(list) New VerifyThermo(list))
    End Sub

    Private Sub MenuItemUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemUnlock.Click
        showProgress(selectedComputers(), Function(list) New UnlockThermo(list))
    End Sub

    ''' <summary>
    ''' The Computer names of the grid's selected rows, else of the current row, as the progress
    ''' windows take them. Empty when the table has no row.
    ''' </summary>
    Private Function selectedComputers() As ArrayList
        Dim computers As New ArrayList
        Dim manager As CurrencyManager = CType(BindingContext(DataGridPasswords.DataSource, DataGridPasswords.DataMember), CurrencyManager)
        For row As Integer = 0 To manager.Count - 1
            If DataGridPasswords.IsSelected(row) Then
                computers.Add(stripNothings(CType(manager.List(row), DataRowView)("Computer")))
            End If
        Next
        If computers.Count = 0 AndAlso manager.Position >= 0 AndAlso manager.Position < manager.Count Then
            computers.Add(stripNothings(CType(manager.Current, DataRowView)("Computer")))
        End If
        Return computers
    End Function

    ''' <summary>
    ''' Makes a progress window on the computers, unless there are none, and shows it. The window
    ''' starts its work when it is made and closes itself when done.
    ''' </summary>
    Private Sub showProgress(ByVal computers As ArrayList, ByVal makeProgress As Func(Of ArrayList, Form))
        If computers.Count > 0 Then
            makeProgress(computers).ShowDialog(Me)
            DataGridPasswords.Refresh()
        End If
    End Sub

#End Region

#Region "Files"

    ''' <summary>
    ''' The 16 bytes that DataSetCrypt uses as both key and IV: the MD5 hash of the password's UTF-8
    ''' bytes, so the same password always gives the same key.
    ''' </summary>
    Friend Shared Function keyFromPassword(ByVal password As String) As Byte()
        Return System.Security.Cryptography.MD5.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(password))
    End Function

    ''' <summary>
    ''' Returns Nothing when the user cancels.
    ''' </summary>
    Private Function askPassword(ByVal message As String) As String
        Dim dialog As New dialogGetString(message, "Password", True)
        dialog.ShowDialog(Me)
        If dialog.isCancelled Then
            Return Nothing
        End If
        Return dialog.TextBoxInput.Text
    End Function

    Private Sub openFile(ByVal fileName As String)
        Dim password As String = askPassword("Password to decrypt " & IO.Path.GetFileName(fileName) & ":")
        If password Is Nothing Then
            Return
        End If
        Try
            readFile(fileName, keyFromPassword(password))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Open")
        End Try
    End Sub

    Private Sub saveFile(ByVal fileName As String, ByVal key() As Byte)
        Try
            writeFile(fileName, key)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Save")
        End Try
    End Sub

    ''' <summary>
    ''' The file is read into a copy of the table's schema first, so a file that cannot be read
    ''' leaves the table as it was.
    ''' </summary>
    Friend Sub readFile(ByVal fileName As String, ByVal key() As Byte)
        Dim ds As New DataSet(fileDataSetName)
        ds.Tables.Add(TablePasswords.Clone())
        DataSetCrypt.DecryptReadXMLDS(ds, fileName, key)
        TablePasswords.Clear()
        TablePasswords.Merge(ds.Tables(TablePasswords.TableName))
        TablePasswords.AcceptChanges()
        setCurrentFile(fileName, key)
    End Sub

    Friend Sub writeFile(ByVal fileName As String, ByVal key() As Byte)
        Dim ds As New DataSet(fileDataSetName)
        ds.Tables.Add(TablePasswords.Copy())
        DataSetCrypt.EncryptWriteXMLDS(ds, fileName, key)
        setCurrentFile(fileName, key)
    End Sub

    Private Const fileDataSetName As String = "XSBAP"

    Private Sub setCurrentFile(ByVal fileName As String, ByVal key() As Byte)
        currentFile = fileName
        currentKey = key
        If fileName = "" Then
            Me.Text = "XSBAP"
        Else
            Me.Text = "XSBAP - " & IO.Path.GetFileName(fileName)
        End If
    End Sub

#End Region

End Class
