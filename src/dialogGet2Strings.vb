''' <summary>
''' Shows a message and asks the user for two strings. Overloaded constructors set the labels and
''' title, and can add a maximum length for both boxes, password masking for both boxes and starting
''' text. After the form closes, the caller reads the two text boxes and checks isCancelled. The
''' Cancel button empties both boxes before closing, while OK closes with the text left in place.
''' </summary>
Public Class dialogGet2Strings

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Only the Cancel button sets this to True. Closing the window any other way leaves it False,
    ''' so callers cannot tell that case apart from OK.
    ''' </summary>
    Public isCancelled As Boolean = False

#Region " Public Overloads New"

    'Properties
    Public Sub New(ByVal message As String, ByVal titleBar As String, ByVal stringLabel1 As String, ByVal stringLabel2 As String, ByVal length As Integer, ByVal isPW As Boolean, ByVal defaultStr1 As String, ByVal defaultStr2 As String)
        ' Chaining to the parameterless constructor runs InitializeComponent first, so the labels
        ' and text boxes exist before they are assigned.
        Me.New()
        LabelMessage.Text = message
        Me.Text = titleBar
        LabelStr1.Text = stringLabel1
        LabelStr2.Text = stringLabel2
        ' The same limit applies to both boxes. It restricts typing only, so the default strings
        ' assigned below are not cut to this length.
        TextBoxInput1.MaxLength = length
        TextBoxInput2.MaxLength = length
        If isPW = True Then
            TextBoxInput1.PasswordChar = "*"c
        End If

        If isPW = True Then
            TextBoxInput2.PasswordChar = "*"c
        End If

        TextBoxInput1.Text = defaultStr1
        TextBoxInput2.Text = defaultStr2
    End Sub

    Public Sub New(ByVal message As String, ByVal titleBar As String, ByVal stringLabel1 As String, ByVal stringLabel2 As String, ByVal length As Integer, ByVal isPW As Boolean)
        Me.New()
        LabelMessage.Text = message
        Me.Text = titleBar
        LabelStr1.Text = stringLabel1
        LabelStr2.Text = stringLabel2
        TextBoxInput1.MaxLength = length
        TextBoxInput2.MaxLength = length
        If isPW = True Then
            TextBoxInput1.PasswordChar = "*"c
        End If

        If isPW = True Then
            TextBoxInput2.PasswordChar = "*"c
        End If
    End Sub

    ''' <summary>
    ''' Without a length argument, both text boxes keep the MaxLength set by the designer.
    ''' </summary>
    Public Sub New(ByVal message As String, ByVal titleBar As String, ByVal stringLabel1 As String, ByVal stringLabel2 As String, ByVal isPW As Boolean)
        Me.New()
        LabelMessage.Text = message
        Me.Text = titleBar
        LabelStr1.Text = stringLabel1
        LabelStr2.Text = stringLabel2
        If isPW = True Then
            TextBoxInput1.PasswordChar = "*"c
        End If

        If isPW = True Then
            TextBoxInput2.PasswordChar = "*"c
        End If
    End Sub

    Public Sub New(ByVal message As String, ByVal titleBar As String, ByVal stringLabel1 As String, ByVal stringLabel2 As String, ByVal length As Integer)
        Me.New()
        LabelMessage.Text = message
        Me.Text = titleBar
        LabelStr1.Text = stringLabel1
        LabelStr2.Text = stringLabel2
        TextBoxInput1.MaxLength = length
        TextBoxInput2.MaxLength = length
    End Sub

    Public Sub New(ByVal message As String, ByVal titleBar As String, ByVal stringLabel1 As String, ByVal stringLabel2 As String)
        Me.New()
        LabelMessage.Text = message
        Me.Text = titleBar
        LabelStr1.Text = stringLabel1
        LabelStr2.Text = stringLabel2
    End Sub

#End Region

#Region "Events"

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' Closes without setting a DialogResult, leaving the entered text in the boxes for the
        ' caller to read.
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        TextBoxInput1.Text = ""
        TextBoxInput2.Text = ""
        isCancelled = True
        Me.Close()
    End Sub

#End Region

End Class
