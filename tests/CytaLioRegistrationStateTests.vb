''' <summary>
''' Checks that the registration flag and token saved through one UserRegistration are read back by
''' a new instance, and that the main window shows the wait cursor only while an HourGlass is
''' undisposed, with the default cursor returning once it is disposed.
''' </summary>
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
        Dim main As CytaLio.MDIMain = StartProgram()
        Using busy As New CytaLio.HourGlass
            Assert.Same(Cursors.WaitCursor, main.Cursor)
        End Using
        Assert.False(Application.UseWaitCursor)
        Assert.Same(Cursors.Default, main.Cursor)
    End Sub
End Class
