''' <summary>
''' Plain Exception subclass; both constructors forward to Exception, with or without a message.
''' </summary>
Public Class NTPasswordException
    Inherits Exception

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal msg As String)
        MyBase.New(msg)
    End Sub

End Class
