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
        Dim main As New Form1
        main.Show()
        TablePasswords.Clear()
        revealPW = False
        revealCurrentPW = False
        Return main
    End Function

    Friend Sub AddRow(ByVal computer As String, ByVal user As String, ByVal password As Object)
        TablePasswords.Rows.Add(computer, user, password)
    End Sub
End Module
