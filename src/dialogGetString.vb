''' <summary>
''' Modal prompt for one line of text. After it closes, the caller reads TextBoxInput and
''' isCancelled.
''' </summary>
Public Class dialogGetString
    ''' <summary>
    ''' Set only by the Cancel button, which is also the CancelButton, so Esc sets it too.
    ''' </summary>
    Public isCancelled As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub New(ByVal message As String, ByVal titleBar As String, _
                   ByVal length As Integer, ByVal isPW As Boolean)

        ' Runs InitializeComponent so the controls exist before they are set.
        Me.New()

        'set text of message label
        LabelMessage.Text = message

        'set text for title bar
        Me.Text = titleBar

        'set maximum lenth for input.
        TextBoxInput.MaxLength = length

        'set text to be entered as astericks
        If isPW Then TextBoxInput.PasswordChar = "*"c

    End Sub

    Public Sub New(ByVal message As String, ByVal titleBar As String, _
                   ByVal isPW As Boolean)

        Me.New()

        'set text of message label
        LabelMessage.Text = message

        'set text for title bar
        Me.Text = titleBar

        'set text to be entered as astericks
        If isPW Then TextBoxInput.PasswordChar = "*"c

    End Sub

    Public Sub New(ByVal message As String, ByVal titleBar As String, _
                   ByVal length As Integer)

        Me.New()

        'set text of message label
        LabelMessage.Text = message

        'set text for title bar
        Me.Text = titleBar

        'set maximum lenth for input.
        TextBoxInput.MaxLength = length

    End Sub

    Public Sub New(ByVal message As String, ByVal titleBar As String)

        Me.New()

        'set text of message label
        LabelMessage.Text = message

        'set text for title bar
        Me.Text = titleBar

    End Sub


    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        ' DialogResult is not set, so ShowDialog reports Cancel here as well. isCancelled is what
        ' tells OK from Cancel.
        Me.Close()

    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click

        ' Cleared so a caller reading the text after a cancel gets an empty string.
        TextBoxInput.Text = ""
        isCancelled = True

        Me.Close()

    End Sub

End Class
