''' <summary>
''' Signs in through the login dialog against the accounts file named by PM5_ACCOUNTS, which
''' PM5userSoapClient reads as id|username|password|name|type|email lines. Each test checks the
''' dialog's message, its result and the global user fields. SignIn hands back both the dialog,
''' through its ByRef argument, and its login control.
''' </summary>
Public Class CytaLioLoginTests
    Inherits CytaLioTestBase

    Private Function SignIn(user As String, password As String, ByRef dialog As CytaLio.frmLogin) As CytaLio.login
        dialog = New CytaLio.frmLogin
        dialog.Show()
        dialog.ctlLogin.UsernameTextBox.Text = user
        dialog.ctlLogin.PasswordTextBox.Text = password
        dialog.ctlLogin.OK.PerformClick()
        Application.DoEvents()
        Return dialog.ctlLogin
    End Function

    Private Sub UseAccounts()
        Dim file As String = IO.Path.Combine(DataFolder, "accounts.txt")
        ' The second line matches its user name and password but has a non-numeric id, which the
        ' tests expect to give an invalid login.
        IO.File.WriteAllLines(file, {"7|ann|secret|Ann Lee|Expired|ann@example.org", "x1|bob|pw|Bob Ray|Registered|bob@example.org"})
        Environment.SetEnvironmentVariable("PM5_ACCOUNTS", file)
    End Sub

    <Fact>
    Public Sub AnAccountSignsInAndItsNameIsKept()
        StartProgram()
        UseAccounts()
        Dim dialog As CytaLio.frmLogin = Nothing
        Dim ctl As CytaLio.login = SignIn("ann", "secret", dialog)
        Assert.True(ctl.IsValid)
        Assert.Equal("Welcome, Ann Lee", ctl.lblTest.Text)
        ' The user type is expected as Registered although the account line holds another type.
        Assert.Equal(7, CytaLio.gUserID)
        Assert.Equal("Ann Lee", CytaLio.gUserName)
        Assert.Equal("Registered", CytaLio.gUserType)
        Assert.Equal("ann@example.org", CytaLio.gUserEmail)
        Assert.Equal(DialogResult.OK, dialog.DialogResult)
        Assert.False(dialog.Visible)
        ' The next start reads the name back and the dialog offers it.
        CytaLio.CurrentUser = New CytaLio.UserSettings
        CytaLio.CurrentUser.Load()
        Dim again As New CytaLio.frmLogin
        again.Show()
        Assert.Equal("ann", again.ctlLogin.UsernameTextBox.Text)
    End Sub

    <Fact>
    Public Sub AWrongPasswordOrIdIsAnInvalidLogin()
        StartProgram()
        UseAccounts()
        Dim dialog As CytaLio.frmLogin = Nothing
        For Each account As String() In {New String() {"ann", "wrong"}, New String() {"bob", "pw"}}
            Dim ctl As CytaLio.login = SignIn(account(0), account(1), dialog)
            Assert.False(ctl.IsValid)
            Assert.Equal("Invalid Login!", ctl.lblTest.Text)
            Assert.True(dialog.Visible)
        Next
        ' Neither failed attempt may set the global user name.
        Assert.Equal("", CytaLio.gUserName)
    End Sub

    <Fact>
    Public Sub AnUnreadableAccountsFileCannotConnect()
        StartProgram()
        ' The named file does not exist, so File.ReadAllLines in the client throws, and the
        ' program must report that as a connection error.
        Environment.SetEnvironmentVariable("PM5_ACCOUNTS", IO.Path.Combine(DataFolder, "missing.txt"))
        Using boxes As New Dialogs
            Dim dialog As CytaLio.frmLogin = Nothing
            Assert.False(SignIn("ann", "secret", dialog).IsValid)
            Assert.Equal({"Error: Cannot connect, please check your internet connection"}, boxes.Seen)
        End Using
    End Sub
End Class
