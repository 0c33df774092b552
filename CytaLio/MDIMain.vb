Imports VistaDB.Provider

''' <summary>
''' The main window, the MDI parent. At start it loads the user's settings and opens the library
''' database of the data folder, making it from the shipped schema when it is missing. Its menu
''' opens sign in, registration and author maintenance.
''' </summary>
Public Class MDIMain

    Private Sub MDIMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            OpenLibrary()
            showSongs()
        Catch ex As Exception
            ShowWarningMessagbox(LanguageStrings.getLangMessage("The library database could not be opened:") & vbNewLine & ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
        showUser()
    End Sub

    ''' <summary>
    ''' Loads the user's settings, sets the data folders and opens the library database
    ''' (PM5jubaldb.vdb5 in the data folder) through dbConnections, bringing its schema up to date.
    ''' </summary>
    Public Sub OpenLibrary()
        CurrentUser.Load()
        UserReg = New UserRegistration
        Dim strDataFolder As String = CurrentUser.DataFolder
        picFolder = IO.Path.Combine(strDataFolder, "Pictures")
        audioFolder = IO.Path.Combine(strDataFolder, "Audio")
        For Each strFolder As String In New String() {strDataFolder, picFolder, audioFolder}
            If Not IO.Directory.Exists(strFolder) Then IO.Directory.CreateDirectory(strFolder)
        Next

        Dim strDBase As String = IO.Path.Combine(strDataFolder, "PM5jubaldb.vdb5")
        If Not IO.File.Exists(strDBase) Then createLibrary(strDBase)
        dbConnections.curDBase = strDBase
        If Not dbConnections.CreateColumns(CurrentUser.UserGuid) Then
            Throw New ApplicationException(LanguageStrings.getLangMessage("The library database could not be brought up to date."))
        End If
    End Sub

    ''' <summary>
    ''' Makes a new library database from the schema shipped beside the program (PM5jubaldb.sql).
    ''' </summary>
    Private Sub createLibrary(ByVal strDBase As String)
        Dim strSchema As String = IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(MDIMain).Assembly.Location), "PM5jubaldb.sql"))
        Using vistadbconn As New VistaDBConnection("Data Source=" & strDBase)
            vistadbconn.Open()
            Dim dbcommand As New VistaDBCommand(strSchema, vistadbconn)
            dbcommand.ExecuteNonQuery()
            vistadbconn.Close()
        End Using
    End Sub

    Private Sub showUser()
        If gUserName = "" Then
            lblUser.Text = LanguageStrings.getLangMessage("Not signed in")
        Else
            lblUser.Text = "Welcome, " & gUserName
        End If
    End Sub

    Private Sub mnuLogin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLogin.Click
        Using frm As New frmLogin
            frm.ShowDialog(Me)
        End Using
        showUser()
    End Sub

    Private Sub mnuRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRegister.Click
        Using frm As New EssentialsActivation
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Shows the song list, the default instance SelectSong, in this window.</summary>
    Private Sub showSongs()
        SelectSong.MdiParent = Me
        SelectSong.Show()
        SelectSong.Activate()
    End Sub

    Private Sub mnuSongs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSongs.Click
        showSongs()
    End Sub

    Private Sub mnuAuthors_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAuthors.Click
        For Each frmChild As Form In MdiChildren
            If TypeOf frmChild Is AuthorMaint Then
                frmChild.Activate()
                Exit Sub
            End If
        Next
        Dim frm As New AuthorMaint
        frm.MdiParent = Me
        frm.Show()
    End Sub

End Class
