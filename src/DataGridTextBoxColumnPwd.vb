Public Class DataGridTextBoxColumnPwd
    Inherits System.Windows.Forms.DataGridTextBoxColumn

    Public Sub New()
    End Sub

    Public Sub New(ByVal pd As System.ComponentModel.PropertyDescriptor)
        MyBase.New(pd)
    End Sub

    Protected Overrides Function GetColumnValueAtRow(ByVal cm As System.Windows.Forms.CurrencyManager, ByVal RowNum As Integer) As Object
        Dim objTemp As Object, objText As Object
        objTemp = MyBase.GetColumnValueAtRow(cm, RowNum)

        objText = ""

        ' Check if the database field is database null, and if it is, return the
        ' data grid's NullText (default is the string "(null)") instead

        ' Check if the user wants to see the password
        If revealPW Then
            If Not objTemp.GetType() Is GetType(DBNull) Then
                If objTemp = "" Then
                    objText = NullText
                Else
                    objText = objTemp
                End If
            Else
                objText = NullText
            End If
        ElseIf revealCurrentPW Then
            ' Check if the user wants to see selected passwords
            ' Dont show password for the row that is asking for the current password
            If RowNum = revealCurrentPWRow Then
                If Not objTemp.GetType() Is GetType(DBNull) Then
                    If objTemp = "" Then
                        objText = NullText
                    Else
                        objText = objTemp
                    End If
                Else
                    objText = NullText
                End If
                ' Hide password for all other rows
            Else
                If Not objTemp.GetType() Is GetType(DBNull) Then
                    If objTemp = "" Then
                        objText = "<Empty>"
                    Else
                        objText = "********"
                    End If
                Else
                    objText = "<Empty>"
                End If
            End If
        Else
            'Show asterists instead of password
            If Not objTemp.GetType() Is GetType(DBNull) Then
                If objTemp = "" Then
                    objText = "<Empty>"
                Else
                    objText = "********"
                End If
            Else
                objText = "<Empty>"
            End If
        End If

        Return objText

    End Function
End Class
