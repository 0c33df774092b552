''' <summary>
''' A small window that beats at the song's tempo (beats a minute): the panel flashes once a beat,
''' lit for the first half of the beat. With intro seconds above 0 it beats for the count-in only,
''' as many whole beats as fit in those seconds (at least one), then stays still showing the tempo;
''' with 0 it beats until it is closed. A tempo of 0 or less shows the number and does not beat.
''' The beat starts whenever the window is shown; a click on it starts it again.
''' </summary>
Public Class Tempo
    Private pTempo As Integer
    Private pIntroSecs As Integer
    Private pBeats As Integer = 0
    Private pFlashOn As Boolean = False

    Public Sub New(ByVal intTempo As Integer, ByVal intIntroSecs As Integer)
        InitializeComponent()
        pTempo = intTempo
        pIntroSecs = intIntroSecs
        lblTempo.Text = intTempo.ToString
        ' The timer ticks every half beat: one tick lights the panel, the next puts it out.
        If pTempo > 0 Then tmrBeat.Interval = Math.Max(1, CInt(30000 / pTempo))
    End Sub

    ''' <summary>
    ''' Beats of the count-in: 120 a minute for 4 seconds gives 8. 0 means it beats until closed.
    ''' </summary>
    Public ReadOnly Property IntroBeats As Integer
        Get
            If pTempo <= 0 Or pIntroSecs <= 0 Then Return 0
            Return Math.Max(1, CInt(Math.Floor(pIntroSecs * pTempo / 60.0)))
        End Get
    End Property

    ''' <summary>
    ''' The window shows without taking the keys from the full screen behind it.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    Public Sub StartBeat()
        tmrBeat.Enabled = False
        pBeats = 0
        FlashOff()
        If pTempo > 0 Then
            ' The first beat shows at once, the rest follow the timer.
            FlashOn()
            tmrBeat.Enabled = True
        End If
    End Sub

    Public Sub StopBeat()
        tmrBeat.Enabled = False
        FlashOff()
    End Sub

    Private Sub tmrBeat_Tick(sender As Object, e As EventArgs) Handles tmrBeat.Tick
        If pFlashOn Then
            FlashOff()
            If IntroBeats > 0 And pBeats >= IntroBeats Then StopBeat()
        Else
            FlashOn()
        End If
    End Sub

    Private Sub FlashOn()
        pBeats += 1
        pFlashOn = True
        pnlBeat.BackColor = Color.Crimson
        lblTempo.ForeColor = Color.White
        lblBPM.ForeColor = Color.White
    End Sub

    Private Sub FlashOff()
        pFlashOn = False
        pnlBeat.BackColor = Color.White
        lblTempo.ForeColor = Color.Black
        lblBPM.ForeColor = Color.DimGray
    End Sub

    Private Sub Tempo_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible Then
            StartBeat()
        Else
            StopBeat()
        End If
    End Sub

    Private Sub Beat_Click(sender As Object, e As EventArgs) Handles pnlBeat.Click, lblTempo.Click, lblBPM.Click
        StartBeat()
        ' The keys go back to the full screen.
        If Owner IsNot Nothing Then Owner.Activate()
    End Sub

    Private Sub Tempo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        tmrBeat.Enabled = False
    End Sub
End Class
