Imports System.Reflection
Imports CytaLio
Imports GdPicture14
Imports Microsoft.Win32

''' <summary>
''' Songs added to a library, the program started on it, and the full-screen view opened from the
''' song list as its users open it; keys reach the view through the form's own key events.
''' </summary>
Public MustInherit Class FullScreenViewBase
    Inherits CytaLioTestBase
    Implements IDisposable

    ' Settings the view keeps on closing: put back afterwards.
    Private Shared ReadOnly Kept As String() = {"aVolume", "AutoPL", "PlayAudio", "nSize"}
    ''' <summary>
    ''' Values of the Kept registry names read before the test and put back in Dispose; Nothing
    ''' means the value was absent, and it is then deleted.
    ''' </summary>
    Private ReadOnly keptValues As New Dictionary(Of String, Object)
    ''' <summary>
    ''' The library that songs are added to; Start points the program at its folder, and Dispose
    ''' releases it only after the base has closed every form.
    ''' </summary>
    Friend ReadOnly Data As New SongTestData
    Protected List As SelectSong
    Protected View As FullScreenNew

    Protected Sub New()
        For Each n As String In Kept
            keptValues(n) = Registry.GetValue(AppKey, n, Nothing)
        Next
    End Sub

    ''' <summary>A chord sheet of n pages: a chord line over a line naming the page, on each.</summary>
    Protected Shared Function Sheet(chords As String, n As Integer) As String
        ' Pages are joined by a "<Page Break>" line: for n = 2 the text is the chords, "Words of
        ' page 1", the break, the chords, then "Words of page 2".
        Return String.Join(vbLf & "<Page Break>" & vbLf, Enumerable.Range(1, n).Select(Function(i) chords & vbLf & "Words of page " & i))
    End Function

    ''' <summary>Starts the program on the songs added and sets the settings the tests rely on.</summary>
    Protected Sub Start()
        ' Uses the library's folder instead of a new temporary one, so the songs added beforehand
        ' are what the song list shows.
        StartProgram(Data.Folder)
        List = CytaLio.My.MyProject.Forms.SelectSong
        ' Set after the program has started and before any view opens, so every test begins from
        ' the same user settings.
        With CurrentUser
            .minDelay = 0
            .PageTurnUse = 0
            .AutoPL = False
            .MusicColour = False
            .FSpps = 2
            .userRTFColour = Nothing
        End With
    End Sub

    ''' <summary>Opens the view from the song list's button on what is chosen there.</summary>
    Protected Sub OpenView()
        ' The view is opened by clicking the song list's button; DoEvents lets it show before the
        ' single open FullScreenNew is taken.
        List.btnFullScreen.PerformClick()
        Application.DoEvents()
        View = Application.OpenForms.OfType(Of FullScreenNew).Single
    End Sub

    Protected Sub Press(key As Keys)
        ' A press is a KeyDown followed by a KeyUp through the form's protected handlers, reached
        ' by reflection; pending messages are then run so the view can redraw.
        Invoke(View, "OnKeyDown", New KeyEventArgs(key))
        Invoke(View, "OnKeyUp", New KeyEventArgs(key))
        Application.DoEvents()
    End Sub

    Protected Function Field(name As String) As Object
        ' Reads a private field of the view by name; a missing field ends in a null reference.
        Return GetType(FullScreenNew).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(View)
    End Function

    Protected Function Viewers() As List(Of GdViewer)
        Return View.Controls.OfType(Of GdViewer).ToList
    End Function

    Protected Function Ctl(v As GdViewer) As pmlink.imagectl
        ' Each viewer's Tag is the key of its image control in the view's private pcolImgCtls
        ' collection.
        Return CType(CType(Field("pcolImgCtls"), Collection)(v.Tag), pmlink.imagectl)
    End Function

    ''' <summary>The chord-sheet page each viewer shows, 0 for a blank one.</summary>
    Protected Function Pages() As Integer()
        ' A viewer with no pages counts as 0. For three chord pages at two a screen, the second
        ' screen gives {3, 0}.
        Return Viewers.Select(Function(v) If(v.PageCount > 0, Ctl(v).songPageNo, 0)).ToArray
    End Function

    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        ' The base closes the forms first, so settings the view writes as it closes are
        ' overwritten by the values restored here.
        MyBase.Dispose()
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\VeldaRa 5")
            For Each n As String In Kept
                If keptValues(n) Is Nothing Then k.DeleteValue(n, False) Else k.SetValue(n, keptValues(n))
            Next
        End Using
        Data.Dispose()
    End Sub
End Class

Public Class FullScreenDisplayTests
    Inherits FullScreenViewBase

    <Fact>
    Public Sub ChordSheetTwoPagesAScreenUnderTheTitleBar()
        ' Three pages at two a screen make two screens: pages 1 and 2, then page 3 beside a blank
        ' viewer.
        Data.AddSong("Morning Light", "G", Sheet("G  C  D", 3))
        Data.Exec("Update Songs set ppsChords = 2, CopyrightInfo = '2001 Test Music'")
        Start()
        OpenView()
        Assert.True(List.fScreenLoaded)
        Assert.False(View.IsMdiChild)
        Assert.Equal("Morning Light - J. Newton,  2001 Test Music", View.lblFocus.Text)
        Assert.Equal("1 of 2", View.lblpaging.Text)
        Assert.Equal({1, 2}, Pages)
        Assert.True(Viewers(0).Top >= View.lblFocus.Bottom)
        ' The paging button stays hidden for a chord sheet.
        Assert.False(View.btnPaging.Visible)

        ' Down moves to the next screen. The paging label then ends where the paging button would
        ' start, even though the button is hidden.
        Press(Keys.Down)
        Assert.Equal({3, 0}, Pages)
        Assert.Equal("2 of 2", View.lblpaging.Text)
        Assert.Equal(View.Width - View.btnPaging.Width, View.lblpaging.Right)
    End Sub

    ' Music pages made in the picture folder: black bars on white.
    Private Sub AddMusicPages(intSongID As Integer, n As Integer)
        ' Each page is a 60x80 white image with a black bar across rows 40 to 49. It is saved as
        ' pageN.png under Pictures and listed in songImages at position N for part 0.
        For i As Integer = 1 To n
            Using bmp As New Bitmap(60, 80), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Black, 0, 40, 60, 10)
                bmp.Save(IO.Path.Combine(Data.Folder, "Pictures", "page" & i & ".png"), Imaging.ImageFormat.Png)
            End Using
            Data.Exec("Insert into songImages(SongID, ImgPath, Posn, PartID) values(@p0, @p1, @p2, 0)", intSongID, "page" & i & ".png", i)
        Next
    End Sub

    <Fact>
    Public Sub MusicModeShowsThePartImagesRecoloured()
        Dim intID As Integer = Data.AddSong("Hymn", "D", "D  G" & vbLf & "Hymn words")
        ' DefaultDisplay 1 with ppsMusic 2 opens the song's images two to a screen rather than its
        ' chord text.
        Data.Exec("Update Songs set DefaultDisplay = 1, ppsMusic = 2")
        IO.Directory.CreateDirectory(IO.Path.Combine(Data.Folder, "Pictures"))
        AddMusicPages(intID, 3)
        Start()
        ' Set after Start, because Start turns MusicColour off.
        CurrentUser.MusicColour = True
        CurrentUser.userRTFColour.Textcol = Color.FromArgb(200, 0, 0)
        CurrentUser.userRTFColour.BackColour = Color.FromArgb(255, 250, 200)
        OpenView()
        Assert.Equal(Color.FromArgb(255, 250, 200), View.BackColor)
        Assert.Equal({"page1.png", "page2.png"}, Viewers.Select(Function(v) Ctl(v).ImagePath).ToArray)
        Assert.Equal("1 of 2", View.lblpaging.Text)
        Assert.True(View.btnPaging.Visible)
        Assert.Equal(New Point(View.Width, View.Height), New Point(View.btnPaging.Right, View.btnPaging.Bottom))
        Dim strSaved As String = IO.Path.Combine(Data.Folder, "shown.png")
        ' Pixel (30,45) lies inside the black bar, so reading the text colour there shows the
        ' black was recoloured, while the form takes the chosen back colour.
        Ctl(Viewers(0)).savePNG(strSaved)
        Using fs As New IO.FileStream(strSaved, IO.FileMode.Open), bmp As New Bitmap(fs)
            Assert.Equal(Color.FromArgb(200, 0, 0).ToArgb, bmp.GetPixel(30, 45).ToArgb)
        End Using

        ' With three images two to a screen, the second screen shows page3.png and an empty
        ' viewer.
        Press(Keys.Down)
        Assert.Equal("page3.png", Ctl(Viewers(0)).ImagePath)
        Assert.Equal(0, Viewers(1).PageCount)
        Assert.Equal("2 of 2", View.lblpaging.Text)
    End Sub

    <Fact>
    Public Sub BothModeShowsImagesBesideTheChordSheet()
        Dim intID As Integer = Data.AddSong("Both Ways", "C", Sheet("C  F  G", 2))
        ' DefaultDisplay 2 with ppsBoth 1 gives two screens with one image and one chord page
        ' each, the image on the left.
        Data.Exec("Update Songs set DefaultDisplay = 2, ppsBoth = 1")
        IO.Directory.CreateDirectory(IO.Path.Combine(Data.Folder, "Pictures"))
        AddMusicPages(intID, 2)
        Start()
        OpenView()
        Dim v As List(Of GdViewer) = Viewers()
        Assert.Equal(2, v.Count)
        Assert.Equal("page1.png", Ctl(v(0)).ImagePath)
        Assert.Equal(0, Ctl(v(1)).dispType)
        Assert.Equal(1, Ctl(v(1)).songPageNo)
        Assert.True(v(1).Left >= v(0).Right)
        Assert.Equal("1 of 2", View.lblpaging.Text)
    End Sub
End Class
