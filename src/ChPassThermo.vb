Public Class ChPassThermo

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private isCancelled As Boolean = False
    Private isRandom As Boolean = False
    Private assignedPW As String = ""
    Private computers As ArrayList = Nothing
    Private workThread As System.Threading.Thread = Nothing

#Region "Constructors"

    Public Sub New(ByRef computerList As ArrayList, ByRef newPassword As String)
        Me.New()
        computers = computerList
        isRandom = False
        assignedPW = newPassword

        ' The handle lets the thread Invoke on this form before it is shown.
        CreateHandle()
        workThread = New System.Threading.Thread(AddressOf Me.pwThread)
        workThread.Start()
    End Sub

    Public Sub New(ByRef computerList As ArrayList)
        Me.New()
        computers = computerList
        isRandom = True
        assignedPW = ""

        ' The handle lets the thread Invoke on this form before it is shown.
        CreateHandle()
        workThread = New System.Threading.Thread(AddressOf Me.pwThread)
        workThread.Start()
    End Sub

#End Region

#Region "Events"

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        isCancelled = True
    End Sub

    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        If isCancelled Then
            If Not workThread Is Nothing Then
                workThread.Abort()
            End If
            Me.Close()
        End If
    End Sub

#End Region

#Region "Methods"

    Private Sub pwThread()
        Dim cmpIndex As Integer = 0
        Dim pwIndex As Integer = 0

        ' The controls, and the table that the grid shows, are touched on the form's own thread.
        Me.Invoke(Sub()
        ProgressBarVerify.Minimum = 0
        ProgressBarVerify.Maximum = computers.Count
        End Sub)

        For cmpIndex = 0 To computers.Count - 1
            Me.Invoke(Sub()
            Label1.Text = "[" + (cmpIndex + 1).ToString + "/" & computers.Count & "] Assigning password to " & computers(cmpIndex) & "..."
            ProgressBarVerify.Value = cmpIndex
            For pwIndex = 0 To TablePasswords.Rows.Count - 1
                If stripNothings(TablePasswords.Rows(pwIndex)("Computer")) = computers(cmpIndex) Then
                    If isRandom Then
                        TablePasswords.Rows(pwIndex)("Password") = randomPW(8, 12)
                    Else
                        TablePasswords.Rows(pwIndex)("Password") = assignedPW
                    End If
                    Exit For
                End If
            Next
            End Sub)
        Next

        Me.Invoke(Sub() ProgressBarVerify.Value = ProgressBarVerify.Maximum)
        System.Threading.Thread.Sleep(100)
        Me.Invoke(Sub() Me.Close())
    End Sub

#End Region

End Class
