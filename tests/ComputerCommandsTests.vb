Imports System.Reflection

''' <summary>
''' The Computers menu of the main window, on the stand-in network of stubs/.
''' </summary>
Public Class ComputerCommandsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh network file of three CORP accounts, and only PC2 starts with nonzero
    ''' flags (18). The file is written before the main window below is made.
    ''' </summary>
    Private ReadOnly network As String = NetworkFile("CORP|PC1|Administrator|Old1!pw|0", "CORP|PC2|Administrator|Old2!pw|18", "CORP|PC3|Administrator|Old3!pw|0")
    ''' <summary>
    ''' ShownForm1 empties the shared table and turns both reveal flags off, so each test starts
    ''' with no rows and masked passwords.
    ''' </summary>
    Private ReadOnly main As Form1 = ShownForm1()

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Close()
        IO.File.Delete(network)
    End Sub

    ''' <summary>
    ''' Reads one column of every row in the global table. stripNothings turns an unset (DBNull)
    ''' cell into "", so cells that were never written compare as empty strings.
    ''' </summary>
    Private Function Column(ByVal name As String) As String()
        Return TablePasswords.Rows.Cast(Of DataRow)().Select(Function(r) stripNothings(r(name))).ToArray()
    End Function

    ''' <summary>
    ''' Adds rows PC1, PC2 and PC3 with passwords a, b and c, then selects the given indexes. With
    ''' no indexes nothing is selected, so selectedComputers falls back to the current row.
    ''' </summary>
    Private Sub ThreeRowsWithRowsSelected(ParamArray rows() As Integer)
        AddRow("PC1", "Administrator", "a")
        AddRow("PC2", "Administrator", "b")
        AddRow("PC3", "Administrator", "c")
        For Each row As Integer In rows
            main.DataGridPasswords.Select(row)
        Next
    End Sub

    <Fact>
    Public Sub ImportAddsTheChosenComputersOfADomain()
        ' The answer only handles the import window. It returns False for every other window, such
        ' as the main one, so later timer ticks offer that window again.
        Answering(Function(window)
                      Dim import = TryCast(window, ImportComputers)
                      If import Is Nothing Then Return False
                      import.ButtonList.PerformClick()
                      ' After the list is filled from the network file, indexes 0 and 2 pick PC1
                      ' and PC3, which is what the first assertion expects.
                      import.ListBoxComputers.SetSelected(0, True)
                      import.ListBoxComputers.SetSelected(2, True)
                      import.TextBoxAdminUsername.Text = "Admin"
                      import.RadioButtonPasswordRandom.Checked = True
                      import.ButtonImportComputers.PerformClick()
                      Return True
                  End Function, Sub() main.MenuItemImport.PerformClick())

        Assert.Equal({"PC1", "PC3"}, Column("Computer"))
        Assert.Equal({"Admin", "Admin"}, Column("Admin Username"))
        ' With the random option, MenuItemImport_Click gives each row randomPW(8, 12), so only the
        ' length of each password can be checked.
        Assert.All(Column("Password"), Sub(password) Assert.InRange(password.Length, 8, 12))
    End Sub

    <Fact>
    Public Sub TheGeneratedPasswordIsRevealedAndUsedOnTheSelectedRows()
        ThreeRowsWithRowsSelected(0, 2)
        Dim chosen As String = Nothing
        Dim revealed As Boolean = False

        Answering(Function(window)
                      Dim generator = TryCast(window, FrmGenPasswds)
                      If generator Is Nothing Then Return False
                      ' PictureBox has no PerformClick, so its Click handler is reached by calling
                      ' Control's protected OnClick through reflection.
                      GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(generator.picReveal, {EventArgs.Empty})
                      revealed = (generator.txtPassword.PasswordChar = ControlChars.NullChar)
                      chosen = generator.txtPassword.Text
                      ' Controls.Find also searches child containers. The button must end the
                      ' dialog with OK, because MenuItemGenerate_Click only starts ChPassThermo
                      ' then.
                      CType(generator.Controls.Find("btnUse", True)(0), Button).PerformClick()
                      Return True
                  End Function, Sub() main.MenuItemGenerate.PerformClick())

        Assert.True(revealed)
        ' Only the selected rows 0 and 2 take the generated password, and row 1 keeps "b".
        Assert.Equal({chosen, "b", chosen}, Column("Password"))
    End Sub

    <Fact>
    Public Sub AssignSetsATypedPasswordOnlyWhenBothEntriesMatch()
        ThreeRowsWithRowsSelected(1)
        Dim messages As New List(Of String)
        Dim typing = Function(first As String, second As String) _
            Function(window As Form)
                ' Types both entries into the two-entry dialog and confirms. The outer function
                ' builds a new answer for each pair of entries.
                If TypeOf window Is dialogGet2Strings Then
                    CType(window, dialogGet2Strings).TextBoxInput1.Text = first
                    CType(window, dialogGet2Strings).TextBoxInput2.Text = second
                    CType(window, dialogGet2Strings).ButtonOK.PerformClick()
                    Return True
                End If
                ' The main window and the progress window are left to run on their own. Any other
                ' visible window counts as the mismatch message: its title is recorded and the
                ' window is closed.
                If TypeOf window Is Form1 OrElse TypeOf window Is ChPassThermo Then Return False
                messages.Add(window.Text)
                window.Close()
                Return True
            End Function

        Answering(typing("One#1", "Two#2"), Sub() main.MenuItemAssign.PerformClick())
        ' Entries that differ show a message titled "Assign password" and return before
        ' showProgress, so no password changes.
        Assert.Equal({"Assign password"}, messages)
        Assert.Equal({"a", "b", "c"}, Column("Password"))

        Answering(typing("Same#1", "Same#1"), Sub() main.MenuItemAssign.PerformClick())
        Assert.Equal({"a", "Same#1", "c"}, Column("Password"))
        ' Matching entries bring no second message, and only the selected row 1 changes.
        Assert.Single(messages)
    End Sub

    <Fact>
    Public Sub AssignRandomGivesEachSelectedRowANewPassword()
        ThreeRowsWithRowsSelected(0, 1)

        ' ChPassThermo without a password picks a new one for each of the selected rows 0 and 1,
        ' and row 2 keeps "c".
        main.MenuItemAssignRandom.PerformClick()

        Dim passwords = Column("Password")
        Assert.NotEqual("a", passwords(0))
        Assert.NotEqual("b", passwords(1))
        Assert.Equal("c", passwords(2))
        Assert.All(passwords.Take(2), Sub(password) Assert.InRange(password.Length, 8, 12))
    End Sub

    <Fact>
    Public Sub UpdateThenVerifyMarkTheRowsAndAWrongPasswordIsNotVerified()
        AddRow("PC1", "Administrator", "New1!pw")
        ' Row 1 has no computer name and row 2 has a DBNull password. Only rows 0 and 2 are
        ' selected, so row 1 must stay untouched.
        AddRow(Nothing, "Administrator", "x")
        AddRow("PC3", "Administrator", DBNull.Value)
        main.DataGridPasswords.Select(0)
        main.DataGridPasswords.Select(2)

        main.MenuItemUpdate.PerformClick()
        Assert.Equal("New1!pw", AccountIn(network, "PC1")(3))
        ' PC3's DBNull password is written to the network file as an empty string.
        Assert.Equal("", AccountIn(network, "PC3")(3))
        ' Each updated row is marked with eight dashes, and unselected row 1 keeps an empty cell.
        Assert.Equal({"--------", "", "--------"}, Column("Updated"))

        ' After this PC1's row no longer matches the network file, while PC3's empty password
        ' still matches the "" written by Update.
        TablePasswords.Rows(0)("Password") = "wrong"
        main.DataGridPasswords.Select(0)
        main.DataGridPasswords.Select(2)
        main.MenuItemVerify.PerformClick()
        ' A failed check is marked with seven dashes and a passing one with eight, so the marks
        ' tell the two cases apart.
        Assert.Equal({"-------", "", "--------"}, Column("Verified"))
    End Sub

    <Fact>
    Public Sub UnlockClearsTheLockoutAndDisabledFlagsOfTheCurrentRow()
        ThreeRowsWithRowsSelected()
        ' With no selection, selectedComputers sends only the current row, PC2.
        main.DataGridPasswords.CurrentRowIndex = 1

        main.MenuItemUnlock.PerformClick()

        ' Unlock takes PC2's flags from 18 to 0.
        Assert.Equal("0", AccountIn(network, "PC2")(4))
        Assert.Equal("0", AccountIn(network, "PC1")(4))
    End Sub
End Class
