' Progress dialog that unlocks and enables the admin account on each listed computer. The
' list-taking constructor creates the handle and starts unlockThread, so the work begins before
' the form is shown. The thread sends every control update and message box through Invoke, and
' closes the form when it is done. For each computer, the first TablePasswords row whose Computer
' cell matches is used. Cancel only sets a flag; the refresh timer polls that flag, aborts the
' thread and closes the form.
Partial Public Class UnlockThermo

    Private isCancelled As Boolean = False
    Private computers As System.Collections.ArrayList = Nothing
    Private workThread As System.Threading.Thread = Nothing

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Sub New(ByRef computerList As System.Collections.ArrayList)
        Me.New()

        computers = computerList

        ' The handle lets the thread Invoke on this form before it is shown.
        CreateHandle()
        workThread = New System.Threading.Thread(AddressOf unlockThread)
        workThread.Start()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        isCancelled = True
    End Sub

    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        Me.Refresh()

        If isCancelled Then
            If workThread IsNot Nothing Then
                workThread.Abort()
            End If
            Me.Close()
        End If
    End Sub

    Private Sub unlockThread()
        Dim i As Integer = 0
        Dim r As Integer = 0

        ' Holds the sum of both return codes, so one check covers either call: for example, 0 from
        ' UnlockAccount plus 2 from EnableAccount gives 2 and shows the failure box.
        Dim result As Integer = 0   'From UnlockAccount and EnableAccount
        Dim thisPW As New NTPassword
        ' The controls and the message box are used on the form's own thread.
        Me.Invoke(Sub()
        ProgressBarVerify.Minimum = 0
        ' Maximum is Count while each step sets Value to i. With 4 computers the bar shows 0 to 3
        ' and reaches 4 only after the loop.
        ProgressBarVerify.Maximum = computers.Count
        End Sub)

        For i = 0 To computers.Count - 1
            Me.Invoke(Sub()
            Label1.Text = "[" & _
                (i + 1).ToString & "/" & CStr(computers.Count) & _
                "] Unlocking Admin on " & computers(i) & _
                "..."
            ProgressBarVerify.Value = i
            End Sub)
            For r = 0 To TablePasswords.Rows.Count - 1
                ' Exit For stops at the first matching row, so duplicate rows for one computer are
                ' skipped and a computer with no row is passed over without a message.
                If stripNothings(TablePasswords.Rows(r)("Computer")) = computers(i) Then
                    result = thisPW.UnlockAccount(stripNothings(TablePasswords.Rows(r)("Computer")), stripNothings(TablePasswords.Rows(r)("Admin Username")))
                    result = result + thisPW.EnableAccount(stripNothings(TablePasswords.Rows(r)("Computer")), stripNothings(TablePasswords.Rows(r)("Admin Username")))
                    Me.Invoke(Sub()
                    If result > 0 Then
                        MsgBox("Unlock/Enable failed for " & stripNothings(TablePasswords.Rows(r)("Computer")) & "\" & stripNothings(TablePasswords.Rows(r)("Admin Username")) & ".", MsgBoxStyle.Exclamation, "Unlock/Enable Failed")
                    End If
                    End Sub)
                    Exit For
                End If
            Next
        Next
        Me.Invoke(Sub() ProgressBarVerify.Value = ProgressBarVerify.Maximum)

        System.Threading.Thread.Sleep(100)
        Me.Invoke(Sub() Me.Close())
    End Sub

End Class
