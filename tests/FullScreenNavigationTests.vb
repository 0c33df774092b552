Imports CytaLio

Public Class FullScreenNavigationTests
    Inherits FullScreenViewBase

    ''' <summary>
    ''' The first song is built with Sheet(..., 3) and the others with Sheet(..., 1). The tests rely
    ''' on the first song reaching page 3, while the second reports Pages as {1, 0}. The Update has
    ''' no Where clause, so ppsChords is 2 for all three songs before Start runs.
    ''' </summary>
    Public Sub New()
        Data.AddSong("Amazing Grace", "G", Sheet("G  C  D", 3))
        Data.AddSong("Be Thou My Vision", "D", Sheet("D  G  A", 1))
        Data.AddSong("Come Thou Fount", "C", Sheet("C  F  G", 1))
        Data.Exec("Update Songs set ppsChords = 2")
        Start()
    End Sub

    Private Function Title() As String
        Return View.mySong.CurrentTitle
    End Function

    <Fact>
    Public Sub PageKeysPageAndLeftRightChangeSongThroughTheList()
        OpenView()
        ' Traced: Down gives 3, Up 1, Space 3, PageUp 1, PageDown 3, so only Up and PageUp go back
        ' to page 1.
        For Each k As Keys In {Keys.Down, Keys.Up, Keys.Space, Keys.PageUp, Keys.PageDown}
            Press(k)
            Assert.Equal(If(k = Keys.Up Or k = Keys.PageUp, 1, 3), Pages()(0))
        Next
        ' Right goes to the next title in list order. The list form's and the view's title boxes
        ' both move to index 1, and the new song starts with Pages at {1, 0}.
        Press(Keys.Right)
        Assert.Equal("Be Thou My Vision", Title)
        Assert.Equal(1, List.lbTitles.SelectedIndex)
        Assert.Equal(1, View.lbTitles.SelectedIndex)
        Assert.Equal({1, 0}, Pages)
        Press(Keys.Left)
        Assert.Equal("Amazing Grace", Title)
    End Sub

    <Fact>
    Public Sub ArrowKeysTypedOnTheScreenKeepReachingTheView()
        OpenView()
        ' Four alternating keys sent through TypeKey end on page 3, and Escape still reaches the
        ' view afterwards and disposes it.
        For Each k As Keys In {Keys.Up, Keys.Down, Keys.Up, Keys.Down}
            TypeKey(k)
        Next
        Assert.Equal(3, Pages()(0))
        TypeKey(Keys.Escape)
        Assert.True(View.IsDisposed)
    End Sub

    <Fact>
    Public Sub LeftRightGoThroughThePlaylistWhenItHasEntries()
        ' Indexes 2 then 0 are added, so the playlist reads Come Thou Fount, Amazing Grace. With
        ' an entry selected, Right and Left step through the playlist instead of the song list,
        ' and Right on the last entry stays put.
        For Each i As Integer In {2, 0}
            List.lbTitles.SelectedIndex = i
            List.btnAddPL.PerformClick()
        Next
        List.lbPlaylist.SelectedIndex = 0
        OpenView()
        Assert.Equal("Come Thou Fount", Title)
        Press(Keys.Right)
        Assert.Equal("Amazing Grace", Title)
        Assert.Equal(1, curPlaylist.PLIndex)
        Press(Keys.Right)
        Assert.Equal("Amazing Grace", Title)
        Press(Keys.Left)
        Assert.Equal("Come Thou Fount", Title)
    End Sub

    <Fact>
    Public Sub WithPageTurnUseTheLastPageMovesOnToTheNextSong()
        ' With PageTurnUse = 1, Space on the last page opens the next song, and Up on that song's
        ' first page returns to the previous one.
        CurrentUser.PageTurnUse = 1
        OpenView()
        Press(Keys.Down)
        Assert.Equal({3, 0}, Pages)
        Press(Keys.Space)
        Assert.Equal("Be Thou My Vision", Title)
        Press(Keys.Up)
        Assert.Equal("Amazing Grace", Title)
    End Sub

    ' A left click at a point of the screen, on the viewer under it.
    Private Sub ClickAt(x As Integer, y As Integer)
        Cursor.Position = New Point(x, y)
        ' Invisible children are skipped. The event coordinates are the same point made relative
        ' to the child by subtracting its Left and Top.
        Dim v As Control = View.GetChildAtPoint(New Point(x, y), GetChildAtPointSkip.Invisible)
        Invoke(v, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x - v.Left, y - v.Top, 0))
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ClicksOnTheEdgesPageAndChangeSongAndTheTopLeftCornerEscapes()
        OpenView()
        ' The right edge pages forward and the left edge back. The bottom edge goes to the next
        ' song and the top edge to the previous one, and (20, 40) near the top-left corner closes
        ' the view.
        ClickAt(View.Width - 60, View.Height \ 2)
        Assert.Equal(3, Pages()(0))
        ClickAt(60, View.Height \ 2)
        Assert.Equal(1, Pages()(0))
        ClickAt(View.Width \ 2, View.Height - 60)
        Assert.Equal("Be Thou My Vision", Title)
        ClickAt(View.Width \ 2, 60)
        Assert.Equal("Amazing Grace", Title)
        ClickAt(20, 40)
        Assert.True(View.IsDisposed)
        ' Closing also clears the list's fScreenLoaded flag and leaves exactly one SongUsage row
        ' with UsageType 0 for song 1.
        Assert.False(List.fScreenLoaded)
        Assert.Equal(1, CInt(Sql("Select count(*) from SongUsage where SongID = 1 and UsageType = 0")))
    End Sub

    <Fact>
    Public Sub PressesCloserTogetherThanMinDelayAreIgnored()
        OpenView()
        Press(Keys.Down)
        ' minDelay is raised only after the first press, so Down counts while Up and Right change
        ' neither the page nor the song.
        CurrentUser.minDelay = 60000
        Press(Keys.Up)
        Press(Keys.Right)
        Assert.Equal(3, Pages()(0))
        Assert.Equal("Amazing Grace", Title)
    End Sub
End Class
