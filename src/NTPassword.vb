' Wraps the Windows netapi32 user-account functions so callers can change or reset a password,
' clear an account's lockout or disabled bit, and test those bits. The password methods return a
' raw Windows or network status code, or one of this class's own codes. Callers can hand that code
' to TranslateResultCode to get a message. The unlock and enable methods read the account's flag
' word, clear one bit and write the whole word back. Each method that reads account info frees the
' native buffer in a Finally block, so it is released on every exit path.
Imports System.Runtime.InteropServices ' Required for working with external functions that aren't .NET
Imports System.ComponentModel

Public Class NTPassword

    ' Constants for return codes 
    Public Const NERR_SUCCESS As Integer = &H0
    Public Const ERROR_ACCESS_DENIED As Integer = &H5
    Public Const ERROR_BAD_NETPATH As Integer = &H35
    Public Const ERROR_INVALID_PASSWORD As Integer = 86
    Public Const ERROR_NOT_ENOUGH_SERVER_MEMORY As Integer = &H46A
    Public Const ERROR_ILL_FORMED_PASSWORD As Integer = &H52C
    Public Const ERROR_PASSWORD_RESTRICTION As Integer = &H52D
    Public Const ERROR_UNKNOWN_USER As Long = &H52E
    Public Const ERROR_ACCOUNT_RESTRICTION As Long = &H52F
    Public Const ERROR_TIME_RESTRICTION As Long = &H530
    Public Const ERROR_NOT_ALLOWED As Long = &H531
    Public Const ERROR_EXPIRED As Long = &H532
    Public Const ERROR_DISABLED As Long = &H533

    '' Constants for netuser API results
    Public Const UF_ACCOUNTDISABLE As Integer = &H2
    ''' <summary>
    ''' UF_LOCKOUT and UF_ACCOUNTDISABLE are single bits in the flags word of USER_INFO_20. They are
    ''' tested and cleared with And and And Not.
    ''' </summary>
    Public Const UF_LOCKOUT As Integer = &H10

    ''' <summary>
    ''' These network error codes are in decimal, unlike the hexadecimal Win32 codes above.
    ''' </summary>
    Public Const NERR_InvalidComputer As Integer = 2351
    Public Const NERR_UserNotFound As Integer = 2221
    Public Const NERR_PasswordTooShort As Integer = 2245

    ''' <summary>
    ''' These codes are far above any Windows or network code listed here, so TranslateResultCode
    ''' can tell this class's own checks apart from API failures.
    ''' </summary>
    Public Const NTPasswordERR_UndefinedError As Integer = 999997
    Public Const NTPasswordERR_PasswordReallyIsTooShort As Integer = 999998
    Public Const NTPasswordERR_PasswordsDoNotMatch As Integer = 999999


    ''' <summary>
    ''' Used by both password methods and also printed in the too-short message. Changing it changes
    ''' the check and the text together.
    ''' </summary>
    Public Const MIN_PW_LENGTH As Integer = 0
    ' Declare function to change passwords

    Private Declare Auto Function NetUserChangePassword Lib "netapi32.dll" (ByVal domainname As String, ByVal username As String, _
   ByVal oldpassword As String, ByVal newpassword As String) As Integer

    ''' <summary>
    ''' With level 20, NetUserGetInfo allocates a USER_INFO_20 buffer and returns its address
    ''' through buf. The caller owns that buffer.
    ''' </summary>
    Private Declare Unicode Function NetUserGetInfo Lib "netapi32.dll" (ByVal servername As String, ByVal username As String, ByVal level As Integer, ByRef buf As IntPtr) As Integer
    ' Releases the buffer that NetUserGetInfo allocates.
    Private Declare Function NetApiBufferFree Lib "netapi32.dll" (ByVal buf As IntPtr) As Integer
    ''' <summary>
    ''' This overload is chosen when an Integer is passed. It is used with level 1008, where the
    ''' data is just the account's flag word.
    ''' </summary>
    Private Declare Unicode Function NetUserSetInfo Lib "netapi32.dll" (ByVal servername As String, ByVal username As String, ByVal level As Integer, ByRef buf As Integer, ByRef parm_err As Integer) As Integer
    ''' <summary>
    ''' This overload is chosen for a String. The password is marshalled as a BSTR by reference, so
    ''' the API receives the address of a pointer to Unicode text, which is the layout level 1003
    ''' expects.
    ''' </summary>
    Private Declare Unicode Function NetUserSetInfo Lib "netapi32.dll" (ByVal servername As String, ByVal username As String, ByVal level As Integer, <MarshalAs(UnmanagedType.BStr)> ByRef buf As String, ByRef parm_err As Integer) As Integer

    ''' <summary>
    ''' The field order and types must match the native USER_INFO_20 layout: three string pointers,
    ''' then flags and the user ID. PtrToStructure copies the strings into managed memory, so the
    ''' native buffer can be freed afterwards.
    ''' </summary>
    Private Structure USER_INFO_20
        <MarshalAs(UnmanagedType.LPWStr)> Public name As String
        <MarshalAs(UnmanagedType.LPWStr)> Public fullName As String
        <MarshalAs(UnmanagedType.LPWStr)> Public comment As String
        Public flags As Integer
        Public userID As Integer
    End Structure

    ''' <summary>
    ''' Sets a new password without knowing the old one (level 1003). The result is either the API
    ''' status or NTPasswordERR_PasswordReallyIsTooShort.
    ''' </summary>
    Public Function ResetPassword(ByVal serverName As String, ByVal userName As String, ByVal password As String) As Integer
        Dim rc As Integer = 0
        Dim parmErr As Integer
        Dim level As Integer = 1003

        If password.Length < MIN_PW_LENGTH Then
            Return NTPasswordERR_PasswordReallyIsTooShort
        End If

        rc = NetUserSetInfo(serverName, userName, level, password, parmErr)

        Return rc

    End Function

    ''' <summary>
    ''' Works as a read-modify-write: it reads the flag word at level 20 and writes it back at level
    ''' 1008 with only the lockout bit cleared. If the account is not locked, rc stays at the
    ''' successful read's 0 and nothing is written.
    ''' </summary>
    Public Function UnlockAccount(ByVal serverName As String, ByVal userName As String) As Integer
        Dim infoPointer As IntPtr
        Dim userInfo20 As New USER_INFO_20
        Dim rc As Integer = -1
        Dim parmErr As Integer
        Dim newFlags As Integer
        Try
            rc = NetUserGetInfo(serverName, userName, 20, infoPointer)
            If rc <> NERR_SUCCESS Then
                ' Exit Try still runs Finally, and the method then returns the failing status from
                ' NetUserGetInfo.
                Exit Try
            End If
            userInfo20 = DirectCast(Marshal.PtrToStructure(infoPointer, GetType(USER_INFO_20)), USER_INFO_20)

            If ((userInfo20.flags And UF_LOCKOUT) <> UF_LOCKOUT) Then
                ' nothing to be done.  Account already unlocked
                Exit Try
            End If

            ' flip the bit for account locked
            newFlags = (userInfo20.flags And Not UF_LOCKOUT)
            ' Writing the full word keeps every other flag. For example, flags &H212 become &H202.
            rc = NetUserSetInfo(serverName, userName, 1008, newFlags, parmErr)

        Catch e As Exception
            ' rc is still -1 only when the exception came before NetUserGetInfo returned. In that
            ' case there is no status to return, so an NTPasswordException is thrown instead.
            If rc >= 0 Then
                Return rc
            End If
            Throw New NTPasswordException("Error retrieving account lockout information needed for unlocking account. No Windows Error Code provided. Details: " & e.Message)
        Finally
            userInfo20 = Nothing
            ' This runs on every exit path, including the Return inside Catch. The pointer is zero
            ' when NetUserGetInfo failed or never returned.
            If infoPointer <> IntPtr.Zero Then NetApiBufferFree(infoPointer)
            infoPointer = Nothing
        End Try

        Return rc
    End Function
    ''' <summary>
    ''' Follows the same read-modify-write pattern as UnlockAccount, but for the disabled bit. It
    ''' does not throw when no status code exists; it returns NTPasswordERR_UndefinedError.
    ''' </summary>
    Public Function EnableAccount(ByVal serverName As String, ByVal userName As String) As Integer
        Dim infoPointer As IntPtr
        Dim userInfo20 As New USER_INFO_20
        Dim rc As Integer = -1
        Dim parmErr As Integer
        Dim newFlags As Integer
        Try
            rc = NetUserGetInfo(serverName, userName, 20, infoPointer)
            If rc <> NERR_SUCCESS Then
                Exit Try
            End If
            userInfo20 = DirectCast(Marshal.PtrToStructure(infoPointer, GetType(USER_INFO_20)), USER_INFO_20)

            If ((userInfo20.flags And UF_ACCOUNTDISABLE) <> UF_ACCOUNTDISABLE) Then
                ' nothing to be done.  Account already enabled
                Exit Try
            End If

            ' flip the bit for account disabled
            newFlags = (userInfo20.flags And Not UF_ACCOUNTDISABLE)
            ' For example, flags &H202 become &H200, which clears only the disabled bit.
            rc = NetUserSetInfo(serverName, userName, 1008, newFlags, parmErr)

        Catch e As Exception
            If rc >= 0 Then
                Return rc
            End If
            Return NTPasswordERR_UndefinedError
        Finally
            userInfo20 = Nothing
            If infoPointer <> IntPtr.Zero Then NetApiBufferFree(infoPointer)
            infoPointer = Nothing
        End Try


        Return rc
    End Function


    ''' <summary>
    ''' Returns True only when the read succeeds and the lockout bit is set. Any failure is reported
    ''' as an NTPasswordException rather than a status code.
    ''' </summary>
    Public Function isAccountLocked(ByVal serverName As String, ByVal userName As String) As Boolean
        Dim infoPointer As IntPtr
        Dim userInfo20 As New USER_INFO_20
        Dim accountLocked As Boolean = False
        Dim rc As Integer = -1
        Try
            rc = NetUserGetInfo(serverName, userName, 20, infoPointer)
            If rc = NERR_SUCCESS Then
                userInfo20 = DirectCast(Marshal.PtrToStructure(infoPointer, GetType(USER_INFO_20)), USER_INFO_20)

                If ((userInfo20.flags And UF_LOCKOUT) = UF_LOCKOUT) Then
                    accountLocked = True
                End If
            Else
                ' This throw is caught by the Catch below. Because rc then holds the non-zero
                ' status, the rethrown message includes the Windows code.
                Throw New NTPasswordException("NetUserGetInfo failed gracefully with provided Windows Error Code.")
            End If
        Catch e As Exception
            If rc >= 0 Then
                Throw New NTPasswordException("Error retrieving account lockout information. Windows Error Code: " & rc.ToString & ". Details: " & e.Message)
            End If
            Throw New NTPasswordException("Error retrieving account lockout information. No Windows Error Code provided. Details: " & e.Message)
        Finally
            userInfo20 = Nothing
            If infoPointer <> IntPtr.Zero Then NetApiBufferFree(infoPointer)
            infoPointer = Nothing
        End Try

        Return accountLocked
    End Function
    ''' <summary>
    ''' Mirrors isAccountLocked for the disabled bit, with the same rule that every failure throws.
    ''' </summary>
    Public Function isAccountDisabled(ByVal serverName As String, ByVal userName As String) As Boolean
        Dim infoPointer As IntPtr
        Dim userInfo20 As New USER_INFO_20
        Dim accountDisabled As Boolean = False
        Dim rc As Integer = -1
        Try
            rc = NetUserGetInfo(serverName, userName, 20, infoPointer)
            If rc = NERR_SUCCESS Then
                userInfo20 = DirectCast(Marshal.PtrToStructure(infoPointer, GetType(USER_INFO_20)), USER_INFO_20)

                If ((userInfo20.flags And UF_ACCOUNTDISABLE) = UF_ACCOUNTDISABLE) Then
                    accountDisabled = True
                End If
            Else
                Throw New NTPasswordException("NetUserGetInfo failed gracefully with provided Windows Error Code.")
            End If
        Catch e As Exception
            If rc >= 0 Then
                Throw New NTPasswordException("Error retrieving disabled account information. Windows Error Code: " & rc.ToString & ". Details: " & e.Message)
            End If
            Throw New NTPasswordException("Error retrieving disabled account information. No Windows Error Code provided. Details: " & e.Message)
        Finally
            userInfo20 = Nothing
            If infoPointer <> IntPtr.Zero Then NetApiBufferFree(infoPointer)
            infoPointer = Nothing
        End Try

        Return accountDisabled
    End Function
    ''' <summary>
    ''' Performs a user-level change that needs the old password. The local checks run in order:
    ''' length first, then confirmation. A pair that is both too short and mismatched therefore
    ''' reports too short.
    ''' </summary>
    Public Function ChangePassword(ByVal serverName As String, ByVal userName As String, ByVal oldPassword As String, ByVal newPassword As String, ByVal newPassword2 As String) As Integer
        Dim rc As Integer = 0

        If newPassword.Length < MIN_PW_LENGTH Then
            Return NTPasswordERR_PasswordReallyIsTooShort
        End If

        If newPassword <> newPassword2 Then
            Return NTPasswordERR_PasswordsDoNotMatch
        End If

        ' serverName is passed as the domain-name argument of NetUserChangePassword.
        rc = NetUserChangePassword(serverName, userName, oldPassword, newPassword)

        Return rc

    End Function
    ''' <summary>
    ''' Maps any code from the methods above to a message. Code 0 always gives the password-changed
    ''' text, whichever method produced it.
    ''' </summary>
    Public Function TranslateResultCode(ByVal x As Integer) As String
        Select Case x
            Case XSBAP.NTPassword.NERR_SUCCESS
                Return "Password has been changed successfully."
            Case XSBAP.NTPassword.ERROR_ACCESS_DENIED
                Return "Access was denied while attempting to change the password. You may not be allowed to change the password on the specified account or the account may be locked out."
            Case XSBAP.NTPassword.ERROR_BAD_NETPATH
                Return "The computer you are attempting to change the password on cannot be contacted."
            Case XSBAP.NTPassword.ERROR_INVALID_PASSWORD
                Return "Username and/or old password was incorrectly entered."
            Case XSBAP.NTPassword.ERROR_NOT_ENOUGH_SERVER_MEMORY
                Return "The computer attempting to change/reset the password is low on resources and cannot process the request."
            Case XSBAP.NTPassword.ERROR_ILL_FORMED_PASSWORD
                Return "The new password you entered contains values that are not allowed in passwords."
            Case XSBAP.NTPassword.ERROR_PASSWORD_RESTRICTION
                Return "The new password you entered is invalid. It may be too long."
            ' ERROR_UNKNOWN_USER, ERROR_INVALID_PASSWORD and NERR_UserNotFound all return the same
            ' message, so the text does not reveal which of the two inputs was wrong.
            Case XSBAP.NTPassword.ERROR_UNKNOWN_USER
                Return "Username and/or old password was incorrectly entered."
            Case XSBAP.NTPassword.ERROR_ACCOUNT_RESTRICTION
                Return "User account restriction"
            Case XSBAP.NTPassword.ERROR_TIME_RESTRICTION
                Return "Account logon time restriction violation"
            Case XSBAP.NTPassword.ERROR_NOT_ALLOWED
                Return "User not allowed to log on to this computer"
            Case XSBAP.NTPassword.ERROR_EXPIRED
                Return "The specified account password has expired"
            Case XSBAP.NTPassword.ERROR_DISABLED
                Return "Account currently disabled"
            Case XSBAP.NTPassword.NERR_InvalidComputer
                Return "The computer you are attempting to change the password on is invalid."
            Case XSBAP.NTPassword.NERR_UserNotFound
                Return "Username and/or old password was incorrectly entered."
            Case XSBAP.NTPassword.NERR_PasswordTooShort
                Return "The new password either does not meet complexity requirements, has already been changed once in the last 24 hours, is too short, or is identical to a previously used password."
            Case XSBAP.NTPassword.NTPasswordERR_UndefinedError
                Return "Undefined Error."
            Case XSBAP.NTPassword.NTPasswordERR_PasswordReallyIsTooShort
                Return "The new password is too short.  Your password must be at least " & XSBAP.NTPassword.MIN_PW_LENGTH.ToString & " characters in length."
            Case XSBAP.NTPassword.NTPasswordERR_PasswordsDoNotMatch
                Return "New password and confirmation password do not match.  Please retype them."
        End Select
        ' Codes not listed fall through to the system message for that Win32 code. For example, x
        ' = 2 gives "Error code 2  (Hex: 0x2): " followed by that message.
        Return "Error code " & x.ToString & "  (Hex: 0x" & Hex(x) & "): " & New Win32Exception(x).Message
    End Function
End Class
