' Progress dialog that resets the admin password on each listed computer to the value stored in
' its TablePasswords row, then marks the row's Updated cell. As in the other progress forms, the
' list-taking constructor starts updatePWThread before the form is shown. The thread routes
' control and table changes through Invoke, and the refresh timer turns a Cancel click into an
' abort and close. The constructor keeps a copy of the shared revealPW flag so that the thread and
' Cancel can restore it.
Partial Public Class UpdateThermo

    Private isCancelled As Boolean = False
    Private wasRevealed As Boolean = False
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
        wasRevealed = revealPW

        ' The handle lets the thread Invoke on this form before it is shown.
        CreateHandle()
        workThread = New System.Threading.Thread(AddressOf updatePWThread)
        workThread.Start()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Puts revealPW back to its value at construction, because the thread may be aborted while
        ' it has the flag raised.
        revealPW = wasRevealed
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

    Private Sub updatePWThread()
        Dim i As Integer = 0
        Dim r As Integer = 0
        Dim password As String = Nothing

        Dim result As Integer = 0   'From ResetPassword
        Dim thisPW As New NTPassword
        ' The controls, and the table that the grid shows, are touched on the form's own thread.
        Me.Invoke(Sub()
        ProgressBarVerify.Minimum = 0
        ProgressBarVerify.Maximum = computers.Count
        End Sub)

        For i = 0 To computers.Count - 1
            Me.Invoke(Sub()
            Label1.Text = "[" & _
                (i + 1).ToString & "/" & CStr(computers.Count) & _
                "] Updating password on " & computers(i) & _
                "..."
            ProgressBarVerify.Value = i
            End Sub)
            For r = 0 To TablePasswords.Rows.Count - 1
                If stripNothings(TablePasswords.Rows(r)("Computer")) = computers(i) Then
                    ' revealPW is forced on only around the read of the Password cell, and only if
                    ' it was off when the form was built; a flag that was already on is left
                    ' untouched.
                    If Not wasRevealed Then
                        revealPW = True
                    End If
                    password = stripNothings(TablePasswords.Rows(r)("Password"))
                    If Not wasRevealed Then
                        revealPW = False
                    End If
                    ' Only the first row matching the computer is reset; the Exit For below skips
                    ' any duplicate rows.
                    result = thisPW.ResetPassword(stripNothings(TablePasswords.Rows(r)("Computer")), stripNothings(TablePasswords.Rows(r)("Admin Username")), stripNothings(password))
                    ' Only NERR_SUCCESS counts as updated; any other code marks the row as failed.
                    Me.Invoke(Sub()
                    If result = NTPassword.NERR_SUCCESS Then
                        TablePasswords.Rows(r)("Updated") = "--------"
                    Else
                        TablePasswords.Rows(r)("Updated") = "-------"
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
