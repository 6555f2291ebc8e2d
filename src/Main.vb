''' <summary>
''' Shows the main form modally, passing it any first command-line argument; always returns zero.
''' </summary>
Module Main
    <STAThread()> _
    Function Main(ByVal CmdArgs() As String) As Integer
        Dim mainForm As New XSBAP.Form1()

        If CmdArgs.Length > 0 Then
            mainForm.commandLineFile = CmdArgs(0)
        End If

        mainForm.ShowDialog()
        Return 0
    End Function
End Module
