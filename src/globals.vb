''' <summary>
''' Supplies the shared state and password helpers used by the forms. randomPW picks a length and
''' then each character through nextRandom, which draws evenly spread integers from a cryptographic
''' generator. checkComplexity counts how many character classes a string uses, and randomPW calls
''' it to overwrite the tail of a weak password. revealPW is shared so that the chosen show/hide
''' setting carries over between form openings.
''' </summary>
Module globals

#Region "Global variables and initialization"


#Region "Global variables"
    Public WithEvents TablePasswords As New DataTable()
    Public revealPW As Boolean = False
    Public revealCurrentPW As Boolean = False
    Public revealCurrentPWRow As Integer = 0
    Public randSeed As New Random()
    
#End Region 'Global variables
#End Region 'Global variables and initialization

    ''' <summary>
    ''' DBNull becomes an empty string. Nothing also gives "", because calling ToString on it throws
    ''' and the catch returns "".
    ''' </summary>
    Public Function stripNothings(ByVal str As Object) As String
        Try
            If str Is DBNull.Value Then
                Return ""
            End If
            Return str.ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Function randomPW(ByVal smallest As Integer, ByVal largest As Integer) As String
        Dim j As Integer = 0
        Dim password As String = ""
        Dim length As Integer = 0
        Dim characterClass As Integer = 0
        Dim n As Integer = 0
        ' Both bounds are inclusive, so equal bounds give a fixed length.
        length = nextRandom(smallest, largest)
        For j = 1 To length
            ' Ten equal outcomes weight the classes as 4/10 lowercase, and 2/10 each for
            ' uppercase, digits and specials.
            characterClass = nextRandom(0, 9)
            Select Case characterClass
                Case 0, 1, 2, 3 'lowercase
                    n = nextRandom(0, "abcdefghijklmnopqrstuvwxyz".Length - 1)
                    password += "abcdefghijklmnopqrstuvwxyz".Chars(n)
                Case 4, 5
                    n = nextRandom(0, "ABCDEFGHIJKLMNOPQRSTUVWXYZ".Length - 1)
                    password += "ABCDEFGHIJKLMNOPQRSTUVWXYZ".Chars(n)
                Case 6, 7 'Numbers
                    n = nextRandom(0, "0123456789".Length - 1)
                    password += "0123456789".Chars(n)
                Case 8, 9 'special characters
                    n = nextRandom(0, "~!@#$%^&*()_+-={}[]'\:;<>/?,.".Length - 1)
                    password += "~!@#$%^&*()_+-={}[]'\:;<>/?,.".Chars(n)
            End Select
        Next j
        'Analyze the password for complexity
        'Nasty business here, but I will add in insufficient password elements here to make for certain a decent password.
        If checkComplexity(password) < 3 Then
            ' Each repair step overwrites more of the tail and is only tried if the step before
            ' still scores below 3. For example, "abcdefgh" scores 1 and becomes "abcdefg!", which
            ' scores 2. The next step makes it "abcdef5!", which scores 3 and is returned.
            password = password.Substring(0, password.Length - 1) + "~!@#$%^&*()_+-={}[]'\:;<>/?,.".Chars(nextRandom(0, "~!@#$%^&*()_+-={}[]'\:;<>/?,.".Length - 1))
            If checkComplexity(password) < 3 Then
                'Replace the last 2 characters with a number and a special character
                password = password.Substring(0, password.Length - 2) + "0123456789".Chars(nextRandom(0, "0123456789".Length - 1)) + "~!@#$%^&*()_+-={}[]'\:;<>/?,.".Chars(nextRandom(0, "~!@#$%^&*()_+-={}[]'\:;<>/?,.".Length - 1))
                ' The last step writes one character of each class, so the result scores 4.
                If checkComplexity(password) < 3 Then
                    password = password.Substring(0, password.Length - 4) + "abcdefghijklmnopqrstuvwxyz".Chars(nextRandom(0, "abcdefghijklmnopqrstuvwxyz".Length - 1)) + "ABCDEFGHIJKLMNOPQRSTUVWXYZ".Chars(nextRandom(0, "ABCDEFGHIJKLMNOPQRSTUVWXYZ".Length - 1)) + "0123456789".Chars(nextRandom(0, "0123456789".Length - 1)) + "~!@#$%^&*()_+-={}[]'\:;<>/?,.".Chars(nextRandom(0, "~!@#$%^&*()_+-={}[]'\:;<>/?,.".Length - 1))
                End If
            End If

        End If

        Return password
    End Function
    Private ReadOnly cryptoRng As New System.Security.Cryptography.RNGCryptoServiceProvider()
    Private Function nextRandom(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
        If minValue > maxValue Then
            Throw New ArgumentOutOfRangeException("minValue")
        End If
        ' Both bounds can be returned, so a caller's Length - 1 reaches the last character.
        Dim range As Long = CLng(maxValue) - CLng(minValue) + 1
        If range = 1 Then
            Return minValue
        End If
        Dim bytes(3) As Byte
        ' Only values below the largest multiple of range are kept, so each remainder is equally
        ' likely. For range 10, 2^32 mod 10 is 6, so the limit is 4294967290 and the six values
        ' from there up are redrawn.
        Dim limit As Long = 4294967296L - (4294967296L Mod range)
        Dim value As Long
        Do
            cryptoRng.GetBytes(bytes)
            value = CLng(BitConverter.ToUInt32(bytes, 0))
        Loop While value >= limit
        ' Adding the offset in Long keeps the sum from overflowing. The result always lies between
        ' the two bounds, so CInt cannot fail.
        Return CInt(CLng(minValue) + (value Mod range))
    End Function
    Public Function checkComplexity(ByVal s As String) As Integer
        Dim analysisPass As Integer
        Dim useLowercase As Boolean = False
        Dim useUppercase As Boolean = False
        Dim useSpecial As Boolean = False
        Dim useNumbers As Boolean = False
        For j As Integer = 0 To s.Length - 1
            ' Any character that is not an ASCII letter or digit counts as special, including
            ' spaces and accented letters.
            If ("abcdefghijklmnopqrstuvwxyz".IndexOf(s(j)) > -1) Then
                useLowercase = True
            ElseIf ("ABCDEFGHIJKLMNOPQRSTUVWXYZ".IndexOf(s(j)) > -1) Then
                useUppercase = True
            ElseIf ("0123456789".IndexOf(s(j)) > -1) Then
                useNumbers = True
            Else : useSpecial = True
            End If
        Next
        ' The score is the number of classes present, from 0 to 4. An empty string scores 0.
        analysisPass = 0
        If useLowercase Then
            analysisPass += 1
        End If
        If useUppercase Then
            analysisPass += 1
        End If
        If useNumbers Then
            analysisPass += 1
        End If
        If useSpecial Then
            analysisPass += 1
        End If
        Return analysisPass
    End Function
End Module
