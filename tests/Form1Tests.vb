Imports System.IO

Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' A unique temporary path with the program's extension for each test; Dispose deletes it.
    ''' </summary>
    Private ReadOnly file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xspwd")
    Private ReadOnly main As Form1 = ShownForm1()

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Close()
        IO.File.Delete(file)
    End Sub

    Private Function Rows() As String()
        ' Joins all five columns of a row with "|", with blank cells as "". A row given only three
        ' values reads "PC1|Administrator|pw1||".
        Return TablePasswords.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) stripNothings(v)))).ToArray()
    End Function

    <Fact>
    Public Sub SaveThenOpenGivesBackTheRows()
        AddRow("PC1", "Administrator", "s3cret!A")
        AddRow("PC2", "Admin", "")
        Dim saved = Rows()
        main.writeFile(file, Form1.keyFromPassword("file pw"))
        main.MenuItemNew.PerformClick()
        Assert.Empty(Rows())

        ' keyFromPassword is an MD5 hash, so the same password gives the same key and the file
        ' decrypts.
        main.readFile(file, Form1.keyFromPassword("file pw"))

        Assert.Equal(saved, Rows())
    End Sub

    <Fact>
    Public Sub AFileSavedWithNoRowsOpensAsAnEmptyTable()
        main.writeFile(file, Form1.keyFromPassword("pw"))
        ' This row is added after saving and must disappear, because readFile clears the table
        ' before merging the file's rows.
        AddRow("PC1", "Administrator", "x")

        main.readFile(file, Form1.keyFromPassword("pw"))

        Assert.Empty(Rows())
        ' The column count stays at five, because readFile merges into the table's existing
        ' schema.
        Assert.Equal(5, TablePasswords.Columns.Count)
    End Sub

    <Fact>
    Public Sub AFileThatCannotBeReadLeavesTheTableAsItWas()
        AddRow("PC1", "Administrator", "first")
        main.writeFile(file, Form1.keyFromPassword("right"))
        AddRow("PC2", "Administrator", "second")
        Dim before = Rows()

        ' Neither failure reaches TablePasswords.Clear, because DecryptReadXMLDS throws first, so
        ' both rows added earlier remain.
        Dim wrong = Assert.Throws(Of Exception)(Sub() main.readFile(file, Form1.keyFromPassword("wrong")))
        Dim missing = Assert.Throws(Of Exception)(Sub() main.readFile(file & ".missing", Form1.keyFromPassword("right")))

        Assert.Contains("Did you enter the correct password", wrong.Message)
        Assert.Equal("The specified file cannot be found.", missing.Message)
        Assert.Equal(before, Rows())
    End Sub

    <Fact>
    Public Sub StartOpensTheFileNamedOnTheCommandLineAfterAskingItsPassword()
        AddRow("PC1", "Administrator", "pw1")
        main.writeFile(file, Form1.keyFromPassword("typed"))
        ' The test's window is closed and the table emptied, so any rows seen later must come from
        ' Main opening the file.
        main.Close()
        TablePasswords.Clear()
        Dim rowsWhenShown As String() = Nothing
        Dim exitCode As Integer = -1

        Answering(Function(window)
                      If TypeOf window Is dialogGetString Then
                          CType(window, dialogGetString).TextBoxInput.Text = "typed"
                          CType(window, dialogGetString).ButtonOK.PerformClick()
                          Return True
                      End If
                      ' Once the test's window is closed, a visible Form1 that is the only open
                      ' form is the one Main made. Its rows are read after Load has opened the
                      ' file, and closing it lets Main return.
                      If TypeOf window Is Form1 AndAlso Application.OpenForms.Count = 1 Then
                          rowsWhenShown = Rows()
                          window.Close()
                          Return True
                      End If
                      Return False
                  End Function,
                  Sub() exitCode = XSBAP.Main.Main(New String() {file}))

        Assert.Equal(0, exitCode)
        ' The Updated and Verified columns were never set, so they come back empty.
        Assert.Equal(New String() {"PC1|Administrator|pw1||"}, rowsWhenShown)
    End Sub
End Class
