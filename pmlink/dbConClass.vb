' Manages a VistaDB song database file: it holds the file's path and connection string, upgrades
' its schema, and stores the part each user picks, both as a default and per song. Setting
' curDBase comes first, because it builds the connection string and the folder and file name that
' the other members read. CreateColumns then adds any missing Songs columns, rewrites the stored
' procedures, checks which user and part tables exist, loads the parts list and finds or creates
' the user row; it ends by calling checkpartsTables to create whichever tables are missing. The
' table flags and pUserID that these steps set are what later save and lookup calls test before
' touching the database.
Imports VistaDB.Provider
Imports VistaDB
Imports VistaDB.DDA
Imports System.IO


''' <summary>
''' Each public data method opens and closes its own VistaDBConnection from pconstring, so no
''' connection stays open between calls.
''' </summary>
Public Class dbConClass
    ''' <summary>
    ''' Built by the curDBase setter as "Data Source=" plus the full file path; curConString can
    ''' replace it without changing the path fields.
    ''' </summary>
    Private pconstring As String
    ''' <summary>
    ''' Folder of the database file; CreateColumns puts its backups subfolder here.
    ''' </summary>
    Private pcurPath As String
    ''' <summary>
    ''' Full path of the database file; tablecreated opens this path directly rather than going
    ''' through the connection string.
    ''' </summary>
    Private pcurdBase As String
    Private pcurdBaseName As String
    Private mbUserTableExists As Boolean = False
    Private mbPartsTableExists As Boolean = False
    Private mbUserSongPartsExists As Boolean = False
    Private mberrormessage As String = ""
    ''' <summary>
    ''' User GUID passed to CreateColumns; an empty value skips every user-row lookup and insert.
    ''' </summary>
    Private puserGuid As String = ""
    ''' <summary>
    ''' Default part of the current user as read from userTable; CreateColumns resets it to 0 before
    ''' the lookup and after any failure.
    ''' </summary>
    Private puserPartID As Integer = 0
    Private puserPartdesc As String = "Default"
    ''' <summary>
    ''' Parts keyed by PartID as a string; getAllParts always puts the "Default" entry first, under
    ''' key "0".
    ''' </summary>
    Private pPartsCol As Collection
    ''' <summary>
    ''' userID of the current user's row; 0 means no row was found or created.
    ''' </summary>
    Private pUserID As Integer

    Property userID As Integer
        Get
            Return pUserID
        End Get
        Set(value As Integer)
            pUserID = value
        End Set
    End Property

    Property PartsCol As Collection
        Get
            ' Loads lazily, and reloads when the collection is empty. getAllParts always adds the
            ' default entry, so a loaded collection holds at least one item and a reload happens
            ' only after an empty collection is assigned.
            If pPartsCol Is Nothing Then
                pPartsCol = getAllParts()
            ElseIf pPartsCol.Count = 0 Then
                pPartsCol = getAllParts()
            End If
            Return pPartsCol
        End Get
        Set(value As Collection)
            pPartsCol = value
        End Set
    End Property

    Property userPartDesc As String
        Get
            Return puserPartdesc
        End Get
        Set(value As String)
            puserPartdesc = value
        End Set
    End Property

    Property userPartID As Integer
        Get
            Return puserPartID
        End Get
        Set(value As Integer)
            puserPartID = value
        End Set
    End Property

    Property userGUID As String
        Get
            Return puserGuid
        End Get
        Set(value As String)
            puserGuid = value
        End Set
    End Property

    Property ErrorMessage As String
        Get
            Return mberrormessage
        End Get
        Set(value As String)
            mberrormessage = value
        End Set
    End Property

    Property UserSongPartsExists As Boolean
        Get
            Return mbUserSongPartsExists
        End Get
        Set(value As Boolean)
            mbUserSongPartsExists = value
        End Set
    End Property

    Property PartsTableExists As Boolean
        Get
            Return mbPartsTableExists
        End Get
        Set(value As Boolean)
            mbPartsTableExists = value
        End Set
    End Property

    Property userTableExists As Boolean
        Get
            Return mbUserTableExists
        End Get
        Set(value As Boolean)
            mbUserTableExists = value
        End Set
    End Property

    Property curDBaseName As String
        Get
            Return pcurdBaseName
        End Get
        Set(value As String)
            pcurdBaseName = value
        End Set
    End Property

    Property curDBase As String
        Get
            Return pcurdBase
        End Get
        Set(value As String)
            ' Setting the path also derives the other fields. For example, "C:\Data\Songs.db"
            ' gives the connection string "Data Source=C:\Data\Songs.db", curDataPath "C:\Data"
            ' and curDBaseName "Songs.db".
            pcurdBase = value
            pconstring = "Data Source=" & pcurdBase
            Dim objFInfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(value)
            pcurPath = objFInfo.DirectoryName
            pcurdBaseName = objFInfo.Name
        End Set
    End Property

    Property curConString As String
        Get
            Return pconstring
        End Get
        Set(value As String)
            ' Only the connection string changes here; pcurdBase, and with it the file that
            ' tablecreated opens, keeps its old value.
            pconstring = value
        End Set
    End Property

    Property curDataPath As String
        Get
            Return pcurPath
        End Get
        Set(value As String)
            pcurPath = value
        End Set
    End Property


    Public Function addAllparams(commd As VistaDBCommand) As Boolean
        Dim bretval As Boolean = True

        Try
            With commd
                .Parameters.Add("@Melody", VistaDBType.Char)
                .Parameters.Add("@SongKey", VistaDBType.NVarChar)
                .Parameters.Add("@Minor", VistaDBType.Bit)
                .Parameters.Add("@UseImage", VistaDBType.Bit)
                .Parameters.Add("@SongFile", VistaDBType.NText)
                .Parameters.Add("@AudioPath", VistaDBType.NVarChar)
                .Parameters.Add("@Notes", VistaDBType.NVarChar)
                .Parameters.Add("@FSize", VistaDBType.Int)
                .Parameters.Add("@ImgToPage", VistaDBType.Int)
                .Parameters.Add("@DefaultTitle", VistaDBType.NVarChar)
                .Parameters.Add("@Tempo", VistaDBType.Int)
                .Parameters.Add("@Measure", VistaDBType.Int)
                .Parameters.Add("@FirstLine", VistaDBType.NVarChar)
                .Parameters.Add("@Author", VistaDBType.NVarChar)
                .Parameters.Add("@CopyrightInfo", VistaDBType.NVarChar)
                .Parameters.Add("@LyricsFile", VistaDBType.NText)
                .Parameters.Add("@keyFlat", VistaDBType.Bit)
                .Parameters.Add("@DefaultDisplay", VistaDBType.Int)
                .Parameters.Add("@SongType", VistaDBType.Int)
                .Parameters.Add("@CapoKey", VistaDBType.NVarChar)
                .Parameters.Add("@DisplayCapo", VistaDBType.Bit)
                .Parameters.Add("@TopicList", VistaDBType.NVarChar)
                .Parameters.Add("@Bibleref", VistaDBType.NText)
                .Parameters.Add("@SBSong", VistaDBType.Bit)
                .Parameters.Add("@MaintDate", VistaDBType.DateTime)
                .Parameters.Add("@songGUID", VistaDBType.NVarChar)
                .Parameters.Add("@publisherID", VistaDBType.Int)
                .Parameters.Add("@PMboxID", VistaDBType.Int)
                .Parameters.Add("@ChordSheet", VistaDBType.NText)
                .Parameters.Add("@LyricsText", VistaDBType.NText)
                .Parameters.Add("@CCLINumber", VistaDBType.NVarChar)
                .Parameters.Add("@Language", VistaDBType.Int)
                .Parameters.Add("@DisplayHorizontal", VistaDBType.Bit)
                .Parameters.Add("@ppsBoth", VistaDBType.SmallInt)
                .Parameters.Add("@ppsChords", VistaDBType.SmallInt)
                .Parameters.Add("@ppsMusic", VistaDBType.SmallInt)
                .Parameters.Add("@musicKey", VistaDBType.NVarChar)
                .Parameters.Add("@songnumber", VistaDBType.NVarChar)
                .Parameters.Add("@disableprint", VistaDBType.Bit)
                .Parameters.Add("@disableupload", VistaDBType.Bit)
            End With
            bretval = True
        Catch ex As Exception
            bretval = False
            mberrormessage = ex.Message
        End Try

        Return bretval
    End Function

    ''' <summary>
    ''' Returns the PartID for a part name, adding the name to PartsTable first when no row has it.
    ''' Any failure, such as a missing PartsTable, returns 0.
    ''' </summary>
    Public Function getPartIDfromName(strPartName As String) As Integer
        Dim nretval As Integer = 0
        Using mconn As New VistaDBConnection(pconstring)
            Dim ccmd As New VistaDBCommand
            Dim intRecords As Integer
            Try
                mconn.Open()
                With ccmd
                    .Connection = mconn
                    .Parameters.Clear()
                    ' The script finds an existing ID and inserts only when the lookup leaves
                    ' @ExistPart null. Either way it hands the ID back through the @Identity
                    ' output parameter, so one round trip covers both cases.
                    .CommandText = "declare @ExistPart Int select @ExistPart = PartID from PartsTable where PartName = @Partname; if @ExistPart is null BEGIN Insert Into PartsTable(PartName) values(@Partname); SET @Identity = @@IDENTITY; END ELSE SET @Identity = @ExistPart;"
                    .CommandType = CommandType.Text
                    .Parameters.Add("@Partname", VistaDBType.NVarChar)
                    .Parameters.Add("@Identity", VistaDBType.Int)
                    .Parameters("@Identity").Direction = ParameterDirection.Output
                    .Parameters("@Partname").Value = strPartName
                    intRecords = .ExecuteNonQuery
                    ' The output parameter is read after ExecuteNonQuery, since the script only
                    ' fills it during execution.
                    nretval = .Parameters("@Identity").Value
                End With

            Catch ex As Exception
                nretval = 0
            End Try
            mconn.Close()
        End Using

        Return nretval
    End Function

    Public Function setUpdateSongSP() As String
        Return "ALTER PROCEDURE [UpdateSong] @SongID Int, @Melody Char, @SongKey NVarChar, @Minor Bit," & _
        "@UseImage Bit,@SongFile NVarChar(MAX),@AudioPath NVarChar," & _
        "@Notes NVarChar,@FSize Int,@ImgtoPage Int,@DefaultTitle NVarChar,@Tempo Int," & _
        "@Measure Int,@FirstLine NVarChar,@Author NVarChar,@CopyrightInfo NVarChar,@LyricsFile NVarChar(MAX)," & _
        "@keyFlat Bit,@DefaultDisplay Int,@SongType Int,@CapoKey NVarChar,@DisplayCapo Bit,@TopicList NVarChar,@Bibleref NVarChar(MAX),@SBSong Bit," & _
        "@MaintDate DateTime,@songGuid NVarChar,@publisherID Int,@PMboxID Int,@ChordSheet NVarChar(MAX),@LyricsText NVarChar(MAX),@CCLINumber NVarChar,@Language Int,@DisplayHorizontal Bit,@ppsBoth SmallInt," & _
        "@ppsChords SmallInt,@ppsMusic SmallInt,@musicKey NVarChar,@songnumber NVarChar = '',@disableprint Bit = 0,@disableupload Bit = 0" & _
        " AS" & _
        " BEGIN" & _
        " Update Songs set Melody = @Melody, SongKey = @SongKey, Minor = @Minor, UseImage = @UseImage, SongFile = @SongFile, AudioPath = @AudioPath, " & _
         "Notes = @Notes, FSize = @FSize, ImgToPage = @ImgTopage, DefaultTitle = @DefaultTitle, Tempo = @Tempo, Measure = @Measure, FirstLine = @FirstLine, Author = @Author, " & _
         "CopyrightInfo = @CopyrightInfo, LyricsFile = @LyricsFile,keyFlat = @keyFlat, DefaultDisplay = @DefaultDisplay, SongType = @SongType, CapoKey = @CapoKey, " & _
         "DisplayCapo = @DisplayCapo, TopicList = @TopicList, Bibleref = @Bibleref, SBSong = @SBSong, MaintDate = @MaintDate,ChordSheet = @ChordSheet, " & _
         "LyricsText = @LyricsText, CCLINumber = @CCLINumber, [Language] = @Language, DisplayHorizontal = @DisplayHorizontal, ppsBoth = @ppsBoth, ppsMusic = @ppsMusic, ppsChords = @ppsChords, musicKey = @musicKey, songnumber = @songnumber" & _
         ", disableprint = @disableprint, disableupload = @disableupload" & _
         " WHERE SongID = @SongID END"
    End Function

    Private Function setInsertSongSP() As String
        ' Returns the text that redefines AddSong. When @songGuid is null, it stores a new NEWID
        ' value cast to text as the song's GUID. The new SongID comes back through the @Identity
        ' output parameter.
        Return "ALTER PROCEDURE [AddSong] @Melody Char, @SongKey NVarChar, @Minor Bit," & _
            "@UseImage Bit,@SongFile NVarChar(MAX),@AudioPath NVarChar," & _
            "@Notes NVarChar,@FSize Int,@ImgtoPage Int,@DefaultTitle NVarChar,@Tempo Int," & _
            "@Measure Int,@FirstLine NVarChar,@Author NVarChar,@CopyrightInfo NVarChar,@LyricsFile NVarChar(MAX)," & _
            "@keyFlat Bit,@DefaultDisplay Int,@SongType Int,@CapoKey NVarChar,@DisplayCapo Bit,@TopicList NVarChar,@Bibleref NVarChar(MAX),@SBSong Bit," & _
            "@MaintDate DateTime,@songGuid NVarChar,@publisherID Int,@PMboxID Int,@ChordSheet NVarChar(MAX),@LyricsText NVarChar(MAX),@CCLINumber NVarChar,@Language Int,@DisplayHorizontal Bit,@ppsBoth SmallInt," & _
            "@ppsChords SmallInt,@ppsMusic SmallInt,@musicKey NVarChar,@songnumber NVarChar = '',@disableprint Bit = 0,@disableupload Bit = 0,@CreateDate datetime,@Identity Int OUT" & _
             " AS" & _
             " BEGIN" & _
             " DECLARE @myid uniqueidentifier = NEWID();" & _
             "if @songGuid is null" & _
        " BEGIN" & _
            " SET @songGuid = CAST(@myid as nvarchar)" & _
         " END" & _
             " Insert Into Songs(Melody, SongKey, Minor, UseImage, SongFile, AudioPath, " & _
             "Notes, FSize, ImgToPage, DefaultTitle, CreateDate, Tempo, Measure, FirstLine, Author, " & _
             "CopyrightInfo, LyricsFile, keyFlat, DefaultDisplay, SongType, CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, MaintDate, " & _
             "songGuid, publisherID, PMboxID, ChordSheet, LyricsText, CCLINumber, [Language], DisplayHorizontal, ppsBoth, ppsChords, ppsMusic,musicKey,songnumber,disableprint,disableupload) values(@Melody, @SongKey, @Minor, @UseImage, @SongFile, @AudioPath, " & _
             "@Notes, @FSize, @ImgToPage, @DefaultTitle, @CreateDate, @Tempo, @Measure, @FirstLine, @Author, " & _
             "@CopyrightInfo, @LyricsFile, @keyFlat, @DefaultDisplay, @SongType, @CapoKey, @DisplayCapo, @TopicList, @Bibleref,@SBSong,@MaintDate, " & _
             "@songGuid, @publisherID, @PMboxID, @ChordSheet, @LyricsText, @CCLINumber, @Language, @DisplayHorizontal, @ppsBoth, @ppsChords, @ppsMusic, @musicKey, @songnumber, @disableprint, @disableupload); SET @Identity = @@IDENTITY; END"
    End Function

    ''' <summary>
    ''' Upgrades the schema and finds the current user. It takes a backup, adds songnumber and the
    ''' two disable flags to Songs and ImportSongs when a schema count shows they are missing, and
    ''' then rewrites AddSong and UpdateSong. Full-text indexes are built only when songnumber was
    ''' just added. It returns False if anything outside the inner handlers throws, yet
    ''' checkpartsTables still runs afterwards.
    ''' </summary>
    Public Function CreateColumns(struserGuid As String) As Boolean
        Dim breturn As Boolean = False
        puserGuid = struserGuid
        Using mconn As New VistaDBConnection(pconstring)
            Dim ccmd As New VistaDBCommand
            Try
                mconn.Open()
                Dim bDisableFlagsAdded As Boolean = False
                Dim bSongNumberAdded As Boolean = False
                With ccmd
                    .Connection = mconn
                    .CommandType = CommandType.Text
                    ' Counts schema rows named songnumber; the column is added to both Songs and
                    ' ImportSongs, so a count of 2 is taken to mean both tables already have it.
                    .CommandText = "SELECT count(name) from [database schema] where typeid = 3 and name = 'songnumber'"
                    Dim retObj As Object = .ExecuteScalar
                    ' The scalar is turned into text and then assigned to an Integer, which relies
                    ' on VB's implicit string-to-number conversion.
                    Dim mintcnt As Integer = retObj.ToString

                    If mintcnt <> 2 Then
                        Dim efolder As String = pcurPath & "\backups"
                        Dim fdbase As String = pcurdBase
                        Dim mybackup As String
                        Try
                            If Not My.Computer.FileSystem.DirectoryExists(efolder) Then
                                My.Computer.FileSystem.CreateDirectory(efolder)
                            End If
                            ' The backup goes into backups\PM5Backup_preparts_ followed by the day
                            ' as dd_MM_yyyy and the time with its colons changed to underscores.
                            ' The database file keeps its own name inside that folder.
                            mybackup = efolder & "\PM5Backup_preparts_" & Format(Date.Today, "dd_MM_yyyy") & " " & Replace(TimeString, ":", "_")
                            ' AllDialogs shows the copy's progress and error dialogs to the user.
                            ' Any failure is swallowed, so the upgrade goes on without a backup.
                            FileIO.FileSystem.CopyFile(fdbase, mybackup & "\" & pcurdBaseName, FileIO.UIOption.AllDialogs)
                        Catch ex As Exception

                        End Try

                        ' The select fails only when the column is absent, and only then does the
                        ' CATCH branch run the ALTER. Each table is therefore altered at most
                        ' once, even if the other table already had the column.
                        .CommandText = "BEGIN TRY select songnumber from Songs END TRY BEGIN CATCH ALTER TABLE Songs ADD songnumber nvarchar(50) DEFAULT ('') NOT NULL END CATCH"
                        .ExecuteNonQuery()
                        .CommandText = "BEGIN TRY select songnumber from ImportSongs END TRY BEGIN CATCH ALTER TABLE ImportSongs ADD songnumber nvarchar(50) DEFAULT ('') NOT NULL END CATCH"
                        .ExecuteNonQuery()
                        bSongNumberAdded = True
                    End If

                    ' This block handles only VistaDB SQL errors, showing them in a message box
                    ' and continuing. Any other exception reaches the outer handler and makes
                    ' CreateColumns return False.
                    Try
                        .CommandText = "SELECT count(name) from [database schema] where typeid = 3 and name = 'disableprint'"
                        retObj = .ExecuteScalar
                        mintcnt = retObj.ToString

                        If mintcnt <> 2 Then
                            ' Only disableprint is probed, but both flags are added in one ALTER,
                            ' so the pair is assumed to be present or absent together.
                            .CommandText = "BEGIN TRY select disableprint from Songs END TRY BEGIN CATCH ALTER TABLE Songs ADD disableprint Bit DEFAULT ('0') NOT NULL, disableupload Bit DEFAULT ('0') NOT NULL END CATCH"
                            .ExecuteNonQuery()
                            .CommandText = "BEGIN TRY select disableprint from ImportSongs END TRY BEGIN CATCH ALTER TABLE ImportSongs ADD disableprint Bit DEFAULT ('0') NOT NULL, disableupload Bit DEFAULT ('0') NOT NULL END CATCH"
                            .ExecuteNonQuery()
                            bDisableFlagsAdded = True
                        End If
                    Catch ex As VistaDB.Diagnostic.VistaDBSQLException
                        MessageBox.Show(ex.Message & " " & ex.ErrorId)
                    End Try

                    ' Both procedures reference songnumber and the two flags, so they are
                    ' rewritten only after both column checks have run, and only if this call
                    ' added something.
                    If bSongNumberAdded = True Or bDisableFlagsAdded = True Then
                        .CommandText = Me.setInsertSongSP
                        .ExecuteNonQuery()
                        .CommandText = Me.setUpdateSongSP
                        .ExecuteNonQuery()
                        .CommandText = "SELECT count(name) from [database schema] where typeid = 3 and name = 'songnumber'"
                        retObj = .ExecuteScalar
                        mintcnt = retObj.ToString

                        ' The count is taken again after the ALTERs. The full-text indexes are
                        ' created only when both tables now have songnumber and the column was
                        ' added in this run, so an already upgraded file never gets them twice.
                        If mintcnt = 2 Then
                            If bSongNumberAdded Then
                                .CommandText = "CREATE FULLTEXT INDEX searchtext ON Songs (SongFile, LyricsFile, Copyrightinfo, Melody, DefaultTitle, Author, Topiclist, CCLINumber, songnumber)"
                                .ExecuteNonQuery()
                                .CommandText = "CREATE FULLTEXT INDEX searchtitle ON SongTitles (Title)"
                                .ExecuteNonQuery()
                            End If

                        End If
                    End If


                End With
                ' TableExists is reused on the same command; none of these queries uses
                ' parameters, so no Parameters.Clear is needed until the user lookup.
                mbUserTableExists = TableExists("UserTable", ccmd)
                mbPartsTableExists = TableExists("PartsTable", ccmd)
                mbUserSongPartsExists = TableExists("UserSongParts", ccmd)
                ' A missing PartsTable marks an older file. songImages gets a PartID column with
                ' an index, and AddSongImage is rewritten with @PartID defaulting to 0, so older
                ' callers still insert.
                If Not mbPartsTableExists Then
                    With ccmd
                        .CommandText = "BEGIN TRY select PartID from songImages END TRY BEGIN CATCH ALTER TABLE songImages ADD PartID Int DEFAULT (0) NOT NULL; CREATE INDEX ix_PartID ON songImages(PartID); END CATCH"
                        .ExecuteNonQuery()
                        .CommandText = "ALTER PROCEDURE [AddSongImage] @SongID Int, @ImgPath NVarChar, @Posn SmallInt, @imgAnnot NVarChar, @JumpMark NVarChar, @JumpMarkType Int, @musicKey NVarChar, @PartID Int = 0" & _
                                        " AS" & _
                                        " BEGIN" & _
                                         " INSERT INTO SongImages values(@SongID, @ImgPath, @Posn, @imgAnnot, @JumpMark, @JumpMarkType, @musicKey, @PartID)" & _
                                         " END"
                        .ExecuteNonQuery()
                    End With
                End If
                ' If PartsTable does not exist yet, the query inside getAllParts fails in its own
                ' handler and the collection holds only the "Default" entry.
                pPartsCol = getAllParts()
                pUserID = 0
                puserPartID = 0

                ' The lookup needs an existing userTable and a non-empty GUID. When
                ' checkpartsTables creates the table later, it inserts the user row there instead.
                If mbUserTableExists And Not puserGuid = "" Then
                    With ccmd
                        Try
                            .Parameters.Clear()
                            .Parameters.Add("@UserGuid", VistaDBType.NVarChar).Value = puserGuid
                            .CommandText = "Select UserID, PartID from userTable where UserGuid = @UserGuid"
                            Dim userReader As VistaDBDataReader = .ExecuteReader
                            ' If several rows share the GUID, the last row read wins.
                            While userReader.Read
                                pUserID = userReader.GetInt32(0)
                                puserPartID = userReader.GetInt32(1)
                            End While
                            userReader.Close()
                            If pUserID = 0 Then
                                puserPartID = 0
                                .CommandText = "Insert into userTable(UserGuid, PartID) values(@UserGuid, 0);SELECT @@IDENTITY;"
                                ' @@IDENTITY returns the userID that the insert just generated.
                                ' The new user starts with PartID 0.
                                pUserID = .ExecuteScalar
                            End If
                        Catch ex As Exception
                            puserPartID = 0
                            pUserID = 0
                        End Try

                    End With
                End If
                breturn = True
            Catch ex As Exception
                breturn = False
            End Try

            mconn.Close()
        End Using

        ' Runs after the Using block has closed the connection, because tablecreated opens the
        ' file in exclusive read-write mode.
        checkpartsTables()

        Return breturn
    End Function

    ''' <summary>
    ''' Checks a table by counting schema rows with typeid 1 and the given name; exactly one match
    ''' means True. Quotes in the name are doubled before it is put into the SQL. If the query
    ''' throws, execution falls out of the Try to the end of the function, which returns Boolean's
    ''' default False.
    ''' </summary>
    Public Function TableExists(strTable As String, thiscmd As VistaDBCommand) As Boolean

        Dim mintcnt As Integer = 0
        thiscmd.CommandText = "select count(name) from [database schema] where typeid = 1 and name = '" & Replace(strTable, "'", "''") & "'"
        Try
            Dim retObj As Object = thiscmd.ExecuteScalar
            mintcnt = retObj.ToString

            If mintcnt = 1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Creates each of UserTable, PartsTable and UserSongParts whose flag is still False, and sets
    ''' that flag from tablecreated's result. A failure on one table leaves its flag False and does
    ''' not stop the others.
    ''' </summary>
    Public Sub checkpartsTables()


        If Not mbUserTableExists Then
            Try
                mbUserTableExists = tablecreated("UserTable")
                ' A freshly created UserTable is empty, so the current user is inserted here when
                ' CreateColumns found no user. pUserID takes the new identity.
                If mbUserTableExists And pUserID = 0 And Not puserGuid = "" Then
                    Using mconn As New VistaDBConnection(pconstring)
                        Dim ccmd As New VistaDBCommand
                        Try
                            mconn.Open()
                            With ccmd
                                .Connection = mconn
                                .CommandType = CommandType.Text
                                .Parameters.Add("@UserGuid", VistaDBType.NVarChar).Value = puserGuid
                                .CommandText = "Insert into userTable(UserGuid, PartID) values(@UserGuid, 0);SELECT @@IDENTITY;"
                                pUserID = ccmd.ExecuteScalar
                            End With
                        Catch ex As Exception

                        End Try
                        mconn.Close()
                    End Using

                End If
            Catch ex As Exception
                mbUserTableExists = False
            End Try

        End If
        If Not mbPartsTableExists Then
            Try
                mbPartsTableExists = tablecreated("PartsTable")
                If mbPartsTableExists Then
                    Using mconn As New VistaDBConnection(pconstring)
                        Dim ccmd As New VistaDBCommand
                        Try
                            mconn.Open()
                            With ccmd
                                .Connection = mconn
                                .CommandType = CommandType.Text
                                ' Each new PartsTable gets a "Default" row; getAllParts copies the
                                ' name of the row with PartID 0 onto its first entry.
                                ' DefineIdentity gives this table a seed of 0.
                                .CommandText = "Insert into PartsTable(PartName) values('Default')"
                                .ExecuteNonQuery()
                            End With

                        Catch ex As Exception

                        End Try
                        mconn.Close()
                    End Using
                End If
            Catch ex As Exception
                mbPartsTableExists = False
            End Try

        End If

        If Not mbUserSongPartsExists Then
            Try
                mbUserSongPartsExists = tablecreated("UserSongParts")
            Catch ex As Exception
                mbUserSongPartsExists = False
            End Try

        End If


    End Sub

    ''' <summary>
    ''' Creates one table through the DDA interface: it opens the file exclusively, builds the
    ''' schema with addColtoSchema and creates the table, then adds indexes with createTableIndex.
    ''' Any exception returns False. The DDA object is disposed on every path, after the Try.
    ''' </summary>
    Private Function tablecreated(strTableName) As Boolean
        Dim bretval As Boolean = True
        Dim vdbddba As IVistaDBDDA = VistaDBEngine.Connections.OpenDDA()

        Try
            Using cdb As IVistaDBDatabase = vdbddba.OpenDatabase(pcurdBase, VistaDBDatabaseOpenMode.ExclusiveReadWrite, Nothing)
                Using Tbl As IVistaDBTableSchema = cdb.NewTable(strTableName)
                    ' The table is created only when addColtoSchema knows the name; other names
                    ' never reach CreateTable.
                    If addColtoSchema(strTableName, Tbl) Then
                        Using cTabl As IVistaDBTable = cdb.CreateTable(Tbl, False, False)
                            createTableIndex(strTableName, cTabl)
                        End Using
                    Else
                        bretval = False
                    End If
                End Using
            End Using
            bretval = True
        Catch ex As Exception
            bretval = False
        End Try
        vdbddba.Dispose()

        Return bretval
    End Function

    ''' <summary>
    ''' Adds the columns for the three known table names to the schema and returns False for any
    ''' other name. UserTable gets an identity userID with seed 1 and step 1, PartsTable an identity
    ''' PartID with seed 0 and step 1, and UserSongParts plain columns. The column order here is the
    ''' order saveUserSongPart relies on in its unnamed insert.
    ''' </summary>
    Private Function addColtoSchema(strTableName As String, ts As IVistaDBTableSchema) As Boolean
        Dim bretval As Boolean
        Try
            Select Case strTableName
                Case "UserTable"
                    With ts
                        .AddColumn("userID", VistaDBType.Int)
                        .DefineColumnAttributes("userID", False, False, False, False, "userID")
                        .DefineIdentity("userID", "1", "1")
                        .AddColumn("UserGuid", VistaDBType.NVarChar, 50)
                        .DefineColumnAttributes("UserGuid", False, False, False, False, "UserGuid")
                        .AddColumn("PartID", VistaDBType.Int)
                        .DefineColumnAttributes("PartID", False, False, False, False, "PartID")
                    End With
                    bretval = True
                Case "PartsTable"
                    With ts
                        .AddColumn("PartID", VistaDBType.Int)
                        .DefineColumnAttributes("PartID", False, False, False, False, "PartID")
                        .DefineIdentity("PartID", "0", "1")
                        .AddColumn("PartName", VistaDBType.NVarChar, 50)
                        .DefineColumnAttributes("PartName", False, False, False, False, "PartName")
                    End With
                    bretval = True
                Case "UserSongParts"
                    With ts
                        .AddColumn("userID", VistaDBType.Int)
                        .DefineColumnAttributes("userID", False, False, False, False, "userID")
                        .AddColumn("SongID", VistaDBType.Int)
                        .DefineColumnAttributes("SongID", False, False, False, False, "SongID")
                        .AddColumn("PartID", VistaDBType.Int)
                        .DefineColumnAttributes("PartID", False, False, False, False, "PartID")
                    End With
                    bretval = True
                Case Else
                    bretval = False
            End Select
        Catch ex As Exception
            bretval = False
        End Try

        Return bretval
    End Function

    ''' <summary>
    ''' Adds indexes to a table just created: a primary index on the identity column of UserTable
    ''' and of PartsTable, an index on UserGuid, and one on the UserID and SongID pair of
    ''' UserSongParts. It also gives UserTable.PartID a default of 0. Unknown names return False.
    ''' </summary>
    Private Function createTableIndex(strTableName As String, objTable As IVistaDBTable) As Boolean
        Dim bretval As Boolean
        Try
            Select Case strTableName
                Case "UserTable"
                    With objTable
                        .CreateIndex("Primary", "userID", True, True)
                        .CreateDefaultValue("PartID", "0", True, "0")
                        .CreateIndex("ix_userguid", "UserGuid", False, True)
                    End With
                    bretval = True
                Case "PartsTable"
                    With objTable
                        .CreateIndex("Primary", "PartID", True, True)
                    End With
                    bretval = True
                Case "UserSongParts"
                    With objTable
                        ' The key expression joins the two columns with a semicolon, so one index
                        ' covers the pair that saveUserSongPart looks up.
                        .CreateIndex("ix_usersongpart", "UserID;SongID", False, True)
                    End With
                    bretval = True
                Case Else
                    bretval = False
            End Select
        Catch ex As Exception
            bretval = False
        End Try

        Return bretval
    End Function

    ''' <summary>
    ''' Builds a fresh 1-based Collection, starting with a "Default" entry under key "0". Rows with
    ''' PartID above 0 are added under their ID as text, and a row with PartID 0 only renames the
    ''' default entry. A query failure is swallowed, leaving the parts read so far. An Open failure
    ''' is not caught and reaches the caller.
    ''' </summary>
    Private Function getAllParts() As Collection
        Dim ccmd As New VistaDBCommand
        Dim allPartsCol As New Collection
        Dim newPart As PMPart
        newPart = New PMPart
        newPart.PartID = 0
        newPart.PMPartName = "Default"
        allPartsCol.Add(newPart, "0")
        Using mconn As New VistaDBConnection(pconstring)
            mconn.Open()
            Try
                'Running the command
                With ccmd
                    .Connection = mconn
                    .CommandType = CommandType.Text
                    ' Ordered by name, so the parts after the default entry come alphabetically.
                    .CommandText = "Select distinct PartID, PartName from partsTable order by PartName"
                    Dim partReader As VistaDBDataReader = .ExecuteReader()


                    While partReader.Read
                        newPart = New PMPart
                        newPart.PartID = partReader.GetInt32(0)
                        newPart.PMPartName = partReader.GetString(1)
                        If newPart.PartID > 0 Then
                            allPartsCol.Add(newPart, newPart.PartID.ToString)
                        Else
                            ' Index 1 is always the default entry, because it is added before the
                            ' loop.
                            CType(allPartsCol(1), PMPart).PMPartName = newPart.PMPartName
                        End If
                    End While

                End With
            Catch ex As Exception

            End Try
            mconn.Close()
        End Using

        Return allPartsCol

    End Function

    Public Sub resetPartsCol()
        pPartsCol = getAllParts()
    End Sub

    ''' <summary>
    ''' Returns the PartID a user chose for a song, or -1 when no row matches or the query fails
    ''' before a row is read. With more than one distinct value, the last one read is returned.
    ''' </summary>
    Public Function getUserSongPart(intSongID As Integer, intUserID As Integer) As Integer
        Dim ccmd As New VistaDBCommand
        Dim iretval As Integer = -1
        Using mconn As New VistaDBConnection(pconstring)
            mconn.Open()
            Try
                'Running the command
                With ccmd
                    .Connection = mconn
                    .CommandType = CommandType.Text
                    ' Both IDs are Integers concatenated into the SQL text, so only numbers can
                    ' enter the query.
                    .CommandText = "Select distinct PartID from usersongparts where songid = " & intSongID & " and userid = " & intUserID
                    Dim partReader As VistaDBDataReader = .ExecuteReader()

                    While partReader.Read
                        iretval = partReader.GetInt32(0)
                    End While
                End With
            Catch ex As Exception

            End Try
            mconn.Close()
        End Using

        Return iretval

    End Function

    ''' <summary>
    ''' Stores the user's part for one song, inserting a row or updating the existing one. It does
    ''' nothing when UserSongParts was not found or created.
    ''' </summary>
    Public Sub saveUserSongPart(intSongID As Integer, intPartID As Integer, intUserID As Integer)
        If mbUserSongPartsExists Then
            Dim ccmd As New VistaDBCommand
            Using mconn As New VistaDBConnection(pconstring)
                mconn.Open()
                Try
                    'Running the command
                    With ccmd
                        .Connection = mconn
                        .CommandType = CommandType.Text
                        ' One script does both the insert and the update. @existPart is null when
                        ' the user and song pair has no row, which leads to an insert with values
                        ' in the column order userID, SongID, PartID; otherwise the existing row's
                        ' PartID is overwritten.
                        .CommandText = "declare @existPart Int = (Select PartID from UserSongParts where userID = " & intUserID & " and SongID = " & intSongID & "); IF @existPart is null BEGIN Insert into UserSongParts values(" & intUserID & "," & intSongID & "," & intPartID & "); END ELSE Update UserSongParts set PartID = " & intPartID & " where userID = " & intUserID & " and SongID = " & intSongID & "; "
                        .ExecuteNonQuery()
                    End With
                Catch ex As Exception
                    mberrormessage = ex.Message
                End Try
                mconn.Close()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Sets the user's default part in userTable. It runs only when UserTable exists.
    ''' </summary>
    Public Sub saveUserPart(intPartID As Integer, intUserID As Integer)
        If mbUserTableExists Then
            Dim ccmd As New VistaDBCommand
            Using mconn As New VistaDBConnection(pconstring)
                mconn.Open()
                Try
                    'Running the command
                    With ccmd
                        .Connection = mconn
                        .CommandType = CommandType.Text
                        ' If no row has this userID, for example when the user ID is 0, the update
                        ' changes nothing and raises no error.
                        .CommandText = "Update userTable set PartID = " & intPartID & " where userID = " & intUserID
                        .ExecuteNonQuery()
                    End With
                Catch ex As Exception
                    mberrormessage = ex.Message
                End Try
                mconn.Close()
            End Using
        End If

    End Sub

End Class
