''' <summary>
''' Starts the program on an empty temporary folder and expects an MDI container and a library file
''' there with the user and parts tables. The Default part must have ID 0, and the user ID must be
''' positive and stay the same when the program is started again on that folder.
''' </summary>
Public Class CytaLioStartTests
    Inherits CytaLioTestBase

    <Fact>
    Public Sub StartMakesTheLibraryAndKeepsTheUser()
        Dim main As CytaLio.MDIMain = StartProgram()
        Assert.True(main.IsMdiContainer)
        Assert.True(IO.File.Exists(IO.Path.Combine(DataFolder, "PM5jubaldb.vdb5")))
        With CytaLio.dbConnections
            Assert.True(.UserTableExists And .PartsTableExists And .UserSongPartsExists)
            Dim user As Integer = .userID
            Assert.True(user > 0)
            Assert.Equal(0L, CLng(Sql("select PartID from PartsTable where PartName = 'Default'")))
            ' A second start opens the same library for the same user.
            StartProgram(DataFolder)
            Assert.Equal(user, .userID)
        End With
    End Sub
End Class
