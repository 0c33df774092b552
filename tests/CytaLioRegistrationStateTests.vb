Public Class CytaLioRegistrationStateTests
    Inherits CytaLioTestBase

    <Fact>
    Public Sub RegistrationAndTokenAreKept()
        Dim reg As New CytaLio.UserRegistration
        reg.SaveIsRegistered(True)
        reg.SaveToken("T-42")
        Dim again As New CytaLio.UserRegistration
        Assert.True(again.IsRegistered)
        Assert.Equal("T-42", again.TokenKey)
    End Sub

    <Fact>
    Public Sub TheWaitCursorLastsAsLongAsTheHourGlass()
        StartProgram()
        Using busy As New CytaLio.HourGlass
            Assert.True(Application.UseWaitCursor)
        End Using
        Assert.False(Application.UseWaitCursor)
    End Sub
End Class
