' Forms share one display and the globals module, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a call that shows windows, as a user at the screen would: each window that is open and
''' visible is handed to answer on a timer until answer says it has dealt with it.
''' </summary>
Friend Module Windows
    Friend Sub Answering(ByVal answer As Func(Of Form, Boolean), ByVal run As Action)
        Dim done As New List(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each window As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                       If window.Visible AndAlso Not done.Contains(window) AndAlso answer(window) Then
                                           done.Add(window)
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            run()
        Finally
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A main window, shown so that Load has made the table's columns, with the table emptied.
    ''' </summary>
    Friend Function ShownForm1() As Form1
        ' As under a debugger: a control touched off its own thread throws.
        Control.CheckForIllegalCrossThreadCalls = True
        Dim main As New Form1
        main.Show()
        TablePasswords.Clear()
        revealPW = False
        revealCurrentPW = False
        Return main
    End Function

    ''' <summary>
    ''' Points the stand-in of stubs/ at a new network file of accounts written "domain|computer|
    ''' user|password|flags", and returns the file's path.
    ''' </summary>
    Friend Function NetworkFile(ParamArray accounts() As String) As String
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(path, accounts.Select(Function(line) line.Replace("|", ControlChars.Tab)))
        Environment.SetEnvironmentVariable("XSBAP_NETWORK", path)
        Return path
    End Function

    ''' <summary>
    ''' The fields of a computer's account in the network file.
    ''' </summary>
    Friend Function AccountIn(ByVal network As String, ByVal computer As String) As String()
        Return IO.File.ReadAllLines(network).Select(Function(line) line.Split(ControlChars.Tab)).First(Function(fields) fields(1) = computer)
    End Function

    Friend Sub AddRow(ByVal computer As String, ByVal user As String, ByVal password As Object)
        TablePasswords.Rows.Add(computer, user, password)
    End Sub
End Module
