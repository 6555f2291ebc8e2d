Imports System.IO

''' <summary>
''' NTPassword and EnumerateNetwork on the stand-in network of stubs/, with a data file each test
''' writes.
''' </summary>
Public Class NetworkTests
    Implements IDisposable

    ''' <summary>
    ''' PC2 starts with flags 18. LAB1 in the second domain has an empty password and flags 16.
    ''' </summary>
    Private ReadOnly network As String = NetworkFile("CORP|PC1|Administrator|Old1!pw|0", "CORP|PC2|Administrator|Old2!pw|18", "LAB|LAB1|Admin||16")
    Private ReadOnly accounts As New NTPassword

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(network)
    End Sub

    Private Function Account(ByVal computer As String) As String()
        Return AccountIn(network, computer)
    End Function

    <Fact>
    Public Sub ResetPasswordSetsThePasswordOnTheComputer()
        ' ResetPassword needs no old password and returns 0 on success.
        Assert.Equal(0, accounts.ResetPassword("PC1", "Administrator", "N3w!pass"))
        Assert.Equal("N3w!pass", Account("PC1")(3))
    End Sub

    <Fact>
    Public Sub ChangePasswordNeedsTheOldPasswordAndTwoEqualEntries()
        ' A wrong old password gives ERROR_INVALID_PASSWORD, and differing entries give
        ' NTPasswordERR_PasswordsDoNotMatch. The next assertion shows that neither call changes
        ' the stored password.
        Assert.Equal(NTPassword.ERROR_INVALID_PASSWORD, accounts.ChangePassword("PC1", "Administrator", "wrong", "N3w!", "N3w!"))
        Assert.Equal(NTPassword.NTPasswordERR_PasswordsDoNotMatch, accounts.ChangePassword("PC1", "Administrator", "Old1!pw", "N3w!", "N3w?"))
        Assert.Equal("Old1!pw", Account("PC1")(3))

        Assert.Equal(0, accounts.ChangePassword("PC1", "Administrator", "Old1!pw", "N3w!", "N3w!"))
        Assert.Equal("N3w!", Account("PC1")(3))
    End Sub

    <Fact>
    Public Sub UnlockAndEnableClearOnlyTheirOwnFlag()
        ' PC2's flags of 18 read as both locked and disabled.
        Assert.True(accounts.isAccountLocked("PC2", "Administrator"))
        Assert.True(accounts.isAccountDisabled("PC2", "Administrator"))

        ' Unlocking takes 18 to 2, which no longer reads as locked but still reads as disabled.
        Assert.Equal(0, accounts.UnlockAccount("PC2", "Administrator"))
        Assert.Equal("2", Account("PC2")(4))
        Assert.False(accounts.isAccountLocked("PC2", "Administrator"))
        Assert.True(accounts.isAccountDisabled("PC2", "Administrator"))

        ' Enabling then takes 2 to 0. On LAB1, flags 16 are left unchanged while the call still
        ' returns 0.
        Assert.Equal(0, accounts.EnableAccount("PC2", "Administrator"))
        Assert.Equal("0", Account("PC2")(4))
        Assert.Equal(0, accounts.EnableAccount("LAB1", "Admin"))
        Assert.Equal("16", Account("LAB1")(4))
    End Sub

    <Fact>
    Public Sub AccountQueriesAndUnlockReportAnUnknownUser()
        ' The two queries throw NTPasswordException for an unknown user, with the code in the
        ' message. UnlockAccount and EnableAccount return a code instead of throwing.
        Dim locked = Assert.Throws(Of NTPasswordException)(Function() accounts.isAccountLocked("PC1", "Nobody"))
        Dim disabled = Assert.Throws(Of NTPasswordException)(Function() accounts.isAccountDisabled("PC1", "Nobody"))

        Assert.Contains("Windows Error Code: 2221", locked.Message)
        Assert.Contains("Windows Error Code: 2221", disabled.Message)
        Assert.Equal(NTPassword.ERROR_BAD_NETPATH, accounts.UnlockAccount("NOSUCHPC", "Administrator"))
        Assert.Equal(NTPassword.NERR_UserNotFound, accounts.EnableAccount("PC1", "Nobody"))
    End Sub

    <Fact>
    Public Sub TranslateResultCodeNamesKnownCodesAndFallsBackToTheSystemText()
        Assert.Equal("Username and/or old password was incorrectly entered.", accounts.TranslateResultCode(NTPassword.ERROR_INVALID_PASSWORD))
        Assert.Equal("Account currently disabled", accounts.TranslateResultCode(CInt(NTPassword.ERROR_DISABLED)))
        Assert.StartsWith("New password and confirmation password do not match.", accounts.TranslateResultCode(NTPassword.NTPasswordERR_PasswordsDoNotMatch))
        ' A code with no fixed text is printed in decimal and hex, as 1909 = 0x775, followed by
        ' the system's text.
        Assert.StartsWith("Error code 1909  (Hex: 0x775): ", accounts.TranslateResultCode(1909))
    End Sub

    <Fact>
    Public Sub TheBrowseListGivesTheDomainsThenTheComputersOfOne()
        ' With no domain the list holds the domains; naming "CORP" lists only that domain's
        ' computers.
        Dim domains = EnumerateNetwork.GetEnumNet(1, Nothing, Nothing, Nothing)
        Dim computers = EnumerateNetwork.GetEnumNet(1, Nothing, "CORP", Nothing)

        Assert.Equal({"CORP", "LAB"}, domains.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Assert.Equal({"PC1", "PC2"}, computers.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
    End Sub
End Class
