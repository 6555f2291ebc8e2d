' Progress dialog that checks, for each listed computer, whether the password stored in its
' TablePasswords row is still accepted, and writes the outcome to the row's Verified cell. The
' check is done by validatePW, which calls ChangePassword with the stored password and treats
' success or any of four restriction codes as a pass. Like the other progress forms, the worker
' starts in the constructor and uses Invoke for controls and the table. After Cancel, the refresh
' timer aborts the worker. revealPW is copied at construction so Cancel can restore it.
Partial Public Class VerifyThermo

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

        ' The work starts in the constructor, before the form is shown; the handle lets the thread
        ' Invoke on the form meanwhile.
        CreateHandle()
        workThread = New System.Threading.Thread(AddressOf verifyPWThread)
        workThread.Start()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Restores revealPW before the abort, because the thread may stop while the flag is raised
        ' for a Password read.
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

    Private Sub verifyPWThread()
        Dim i As Integer = 0
        Dim r As Integer = 0
        Dim password As String = Nothing
        ' The controls, and the table that the grid shows, are touched on the form's own thread.
        Me.Invoke(Sub()
        ProgressBarVerify.Minimum = 0
        ProgressBarVerify.Maximum = computers.Count
        End Sub)

        For i = 0 To computers.Count - 1
            Me.Invoke(Sub()
            Label1.Text = "[" & _
                (i + 1).ToString & "/" & CStr(computers.Count) & _
                "] Verifying password on " & computers(i) & _
                "..."
            ProgressBarVerify.Value = i
            End Sub)
            For r = 0 To TablePasswords.Rows.Count - 1
                If stripNothings(TablePasswords.Rows(r)("Computer")) = computers(i) Then
                    If Not wasRevealed Then
                        revealPW = True
                    End If
                    password = stripNothings(TablePasswords.Rows(r)("Password"))
                    If Not wasRevealed Then
                        revealPW = False
                    End If
                    ' validatePW runs here on the worker thread; only the table write is
                    ' marshalled. The first matching row decides, and rows for computers not in
                    ' the list keep their Verified value.
                    If (validatePW(stripNothings(TablePasswords.Rows(r)("Computer")), stripNothings(TablePasswords.Rows(r)("Admin Username")), stripNothings(password))) Then
                        Me.Invoke(Sub() TablePasswords.Rows(r)("Verified") = "--------")
                    Else
                        Me.Invoke(Sub() TablePasswords.Rows(r)("Verified") = "-------")
                    End If
                    Exit For
                End If
            Next
        Next
        Me.Invoke(Sub() ProgressBarVerify.Value = ProgressBarVerify.Maximum)
        System.Threading.Thread.Sleep(100)
        Me.Invoke(Sub() Me.Close())
    End Sub

    Function validatePW(ByVal server As String, ByVal username As String, ByVal password As String) As Boolean
        Dim thisPW As New NTPassword
        ' The stored password fills all three password arguments, so the outcome rests entirely on
        ' the returned code.
        Dim result As Integer = thisPW.ChangePassword(stripNothings(server), stripNothings(username), stripNothings(password), stripNothings(password), stripNothings(password))

        'If this function returns one of these codes then our verification is successful
        If (result = NTPassword.NERR_SUCCESS Or result = NTPassword.NERR_PasswordTooShort Or result = NTPassword.ERROR_PASSWORD_RESTRICTION Or result = NTPassword.ERROR_ACCOUNT_RESTRICTION Or result = NTPassword.ERROR_TIME_RESTRICTION) Then
            Return True
        Else
            ' Any other code returns False. Or evaluates all five comparisons, which does no harm
            ' because none of them has side effects.
            Return False
        End If
    End Function

End Class
