Imports System.Reflection

Public Class RulesTests

    <Fact>
    Public Sub ThePasswordColumnMasksUnlessRevealed()
        Dim main As Form1 = ShownForm1()
        ' Finally closes the window even when an assertion fails, so the next test is not left
        ' with it open.
        Try
            AddRow("PC1", "Administrator", "secret")
            AddRow("PC2", "Administrator", "")
            AddRow("PC3", "Administrator", DBNull.Value)
            Dim manager = CType(main.BindingContext(TablePasswords), CurrencyManager)
            ' GetColumnValueAtRow is protected, so it is called through reflection to get the text
            ' the grid would draw for each row.
            Dim valueAt = GetType(DataGridTextBoxColumnPwd).GetMethod("GetColumnValueAtRow", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim shown = Function() Enumerable.Range(0, 3).Select(Function(row) CStr(valueAt.Invoke(main.ColumnPassword, New Object() {manager, row}))).ToArray()

            ' The mask is eight stars whatever the length: "secret" has six characters. An empty
            ' string and DBNull both show <Empty>.
            Assert.Equal(New String() {"********", "<Empty>", "<Empty>"}, shown())

            main.MenuItemShowPasswords.PerformClick()
            Assert.Equal(New String() {"secret", "<Empty>", "<Empty>"}, shown())

            main.MenuItemShowPasswords.PerformClick()
            main.DataGridPasswords.CurrentRowIndex = 0
            main.MenuItemShowCurrentPassword.PerformClick()
            Assert.Equal(New String() {"secret", "<Empty>", "<Empty>"}, shown())
            ' Moving the current row also moves revealCurrentPWRow, so row 0 is masked again.
            main.DataGridPasswords.CurrentRowIndex = 1
            Assert.Equal(New String() {"********", "<Empty>", "<Empty>"}, shown())
        Finally
            main.Close()
        End Try
    End Sub

    <Theory>
    <InlineData("", 0)>
    <InlineData("abc", 1)>
    <InlineData("aB3 ", 4)>
    <InlineData("ß", 1)>
    Public Sub ComplexityCountsTheClassesPresent(ByVal password As String, ByVal classes As Integer)
        ' "aB3 " counts four classes, so the space counts as a class of its own.
        Assert.Equal(classes, checkComplexity(password))
    End Sub

    <Fact>
    Public Sub RandomPasswordsStayWithinTheBoundsAndHaveThreeClasses()
        Dim lengths As New HashSet(Of Integer)
        For i As Integer = 1 To 500
            Dim password As String = randomPW(4, 7)
            Assert.InRange(password.Length, 4, 7)
            Assert.True(checkComplexity(password) >= 3, password)
            lengths.Add(password.Length)
        Next
        ' Seeing 7 among 500 draws shows that the upper bound can be reached. Equal bounds give
        ' exactly that length.
        Assert.Contains(7, lengths)
        Assert.Equal(8, randomPW(8, 8).Length)
    End Sub
End Class
