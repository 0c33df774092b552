Imports pmlink

''' <summary>dbConClass on databases made from the shipped schema: locating the database, the
''' schema upgrade, and the parts tables.</summary>
Public Class DbConClassTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder, deleted in Dispose, so the databases that
    ''' TestDb.Create makes never collide between tests.
    ''' </summary>
    Private ReadOnly pfolder As String = TestDb.NewFolder()

    Public Sub Dispose() Implements IDisposable.Dispose
        TestDb.DeleteFolder(pfolder)
    End Sub

    ''' <summary>
    ''' Points a new dbConClass at the database and runs the schema upgrade for the given user GUID,
    ''' failing the test unless it reports success; every test that needs users or parts goes
    ''' through here.
    ''' </summary>
    Private Function Opened(path As String, guid As String) As dbConClass
        Dim db As New dbConClass
        db.curDBase = path
        Assert.True(db.CreateColumns(guid))
        Return db
    End Function

    ''' <summary>
    ''' Counts schema rows of type id 3 carrying the given name; the upgrade test expects 0 in the
    ''' backup and 2 in the upgraded database.
    ''' </summary>
    Private Shared Function ColumnCount(path As String, column As String) As Long
        Return CLng(TestDb.Scalar(path, "select count(name) from [database schema] where typeid = 3 and name = @p0", column))
    End Function

    <Fact>
    Public Sub CurDBase_SetsConnectionStringFolderAndName()
        Dim db As New dbConClass
        ' Setting curDBase alone is enough: the connection string becomes "Data Source=" plus the
        ' path, the folder becomes curDataPath and the file name becomes curDBaseName.
        db.curDBase = pfolder & "/lib.vdb5"
        Assert.Equal("Data Source=" & pfolder & "/lib.vdb5", db.curConString)
        Assert.Equal(pfolder, db.curDataPath)
        Assert.Equal("lib.vdb5", db.curDBaseName)
    End Sub

    <Fact>
    Public Sub CreateColumns_MakesPartsTablesAndFindsTheUserAgain()
        ' A database made from the shipped schema gets the three tables, a user and the Default
        ' part at ID 0. The same GUID finds the same user again, another GUID gets a new one, and
        ' no backups folder is made.
        Dim path As String = TestDb.Create(pfolder)
        Dim db As dbConClass = Opened(path, "guid-a")
        Assert.True(db.userTableExists And db.PartsTableExists And db.UserSongPartsExists)
        Assert.True(db.userID > 0)
        Assert.Equal("Default", TestDb.Scalar(path, "select PartName from PartsTable where PartID = 0"))
        Assert.Equal(db.userID, Opened(path, "guid-a").userID)
        Assert.NotEqual(db.userID, Opened(path, "guid-b").userID)
        Assert.False(IO.Directory.Exists(pfolder & "/backups"))
    End Sub

    <Fact>
    Public Sub CreateColumns_UpgradesAnOldDatabaseAfterABackup()
        ' The database is made without the three named columns, and an existing song is added to
        ' show what the upgrade fills into old rows.
        Dim path As String = TestDb.Create(pfolder, "songnumber", "disableprint", "disableupload")
        TestDb.Scalar(path, "insert into Songs(DefaultTitle) values(@p0)", "Old song")
        Opened(path, "guid-a")
        For Each column As String In {"songnumber", "disableprint", "disableupload"}
            Assert.Equal(2L, ColumnCount(path, column))
        Next
        ' The song that was already there must read an empty songnumber and disableprint 0 after
        ' the upgrade.
        Assert.Equal(1L, CLng(TestDb.Scalar(path, "select count(*) from Songs where songnumber = '' and disableprint = 0")))
        ' The stored procedures AddSong and UpdateSong must both be rewritten to mention a new
        ' column.
        Assert.Contains("disableupload", CStr(TestDb.Scalar(path, "select body from __procedures where name = 'AddSong'")))
        Assert.Contains("disableupload", CStr(TestDb.Scalar(path, "select body from __procedures where name = 'UpdateSong'")))
        ' There must be exactly one backup somewhere under backups, and it still lacks songnumber,
        ' so it was copied before the columns were added.
        Dim backups() As String = IO.Directory.GetFiles(pfolder & "/backups", "PM5jubaldb.vdb5", IO.SearchOption.AllDirectories)
        Assert.Single(backups)
        Assert.Equal(0L, ColumnCount(backups(0), "songnumber"))
    End Sub

    <Fact>
    Public Sub TableExists_AnswersByName()
        Dim path As String = TestDb.Create(pfolder)
        Dim db As New dbConClass
        db.curDBase = path
        Using conn As New VistaDB.Provider.VistaDBConnection(db.curConString)
            conn.Open()
            Dim cmd As New VistaDB.Provider.VistaDBCommand With {.Connection = conn}
            ' TableExists works through the command passed in; the shipped schema has Songs but
            ' has no UserTable until CreateColumns runs.
            Assert.True(db.TableExists("Songs", cmd))
            Assert.False(db.TableExists("UserTable", cmd))
        End Using
    End Sub

    <Fact>
    Public Sub GetPartIDfromName_FindsOrAddsAPart()
        Dim db As dbConClass = Opened(TestDb.Create(pfolder), "guid-a")
        ' IDs follow the order of first request: Default is 0, Tenor 1, Alto 2. Asking for a name
        ' a second time returns its existing ID rather than adding another part.
        Assert.Equal(0, db.getPartIDfromName("Default"))
        Dim tenor As Integer = db.getPartIDfromName("Tenor")
        Assert.Equal(1, tenor)
        Assert.Equal(tenor, db.getPartIDfromName("Tenor"))
        Assert.Equal(2, db.getPartIDfromName("Alto"))
    End Sub

    <Fact>
    Public Sub PartsCol_ListsDefaultFirstThenByName()
        Dim path As String = TestDb.Create(pfolder)
        Dim db As dbConClass = Opened(path, "guid-a")
        db.getPartIDfromName("Tenor")
        db.getPartIDfromName("Alto")
        ' A fresh instance reads the list from what was stored. Default comes first and the rest
        ' follow by name, so Alto (ID 2) comes before Tenor (ID 1).
        Dim fresh As New dbConClass
        fresh.curDBase = path
        Dim names As New List(Of String)
        For Each p As PMPart In fresh.PartsCol
            names.Add(p.PartID & " " & p.PMPartName)
        Next
        Assert.Equal({"0 Default", "2 Alto", "1 Tenor"}, names)
    End Sub

    <Fact>
    Public Sub SaveUserSongPart_RoundTripsAndUpdates()
        Dim path As String = TestDb.Create(pfolder)
        Dim db As dbConClass = Opened(path, "guid-a")
        ' -1 means no part is saved for this song and user. Saving twice for song 7 updates the
        ' one row, so the table ends with a single row holding 3.
        Assert.Equal(-1, db.getUserSongPart(7, db.userID))
        db.saveUserSongPart(7, 2, db.userID)
        Assert.Equal(2, db.getUserSongPart(7, db.userID))
        db.saveUserSongPart(7, 3, db.userID)
        Assert.Equal(3, db.getUserSongPart(7, db.userID))
        Assert.Equal(1L, CLng(TestDb.Scalar(path, "select count(*) from UserSongParts")))
    End Sub

    <Fact>
    Public Sub GetUserSongPart_IsPerUserAndSong()
        Dim path As String = TestDb.Create(pfolder)
        Dim a As dbConClass = Opened(path, "guid-a")
        Dim b As dbConClass = Opened(path, "guid-b")
        ' User a's part for song 7 must show neither for user b nor for song 8 of user a.
        a.saveUserSongPart(7, 2, a.userID)
        Assert.Equal(-1, b.getUserSongPart(7, b.userID))
        Assert.Equal(-1, a.getUserSongPart(8, a.userID))
    End Sub

    <Fact>
    Public Sub SaveUserPart_SetsTheUsersDefaultPart()
        Dim path As String = TestDb.Create(pfolder)
        Dim db As dbConClass = Opened(path, "guid-a")
        ' The default part is read back through a new upgrade run for the same GUID, while another
        ' user's default stays 0.
        db.saveUserPart(2, db.userID)
        Assert.Equal(2, Opened(path, "guid-a").userPartID)
        Assert.Equal(0, Opened(path, "guid-b").userPartID)
    End Sub

    <Fact>
    Public Sub CreateColumns_WithoutAGuidAddsNoUser()
        Dim path As String = TestDb.Create(pfolder)
        ' An empty GUID still lets the upgrade succeed, but userID stays 0 and UserTable stays
        ' empty.
        Dim db As dbConClass = Opened(path, "")
        Assert.Equal(0, db.userID)
        Assert.Equal(0L, CLng(TestDb.Scalar(path, "select count(*) from UserTable")))
    End Sub

End Class
