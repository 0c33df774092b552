' Stand-in for AxWMPLib, the Windows Media Player control (a player, a device: not served).
' A plain control that keeps URL, play state, volume and position, plays nothing, shows its state,
' toggles play and pause on a click and raises KeyUpEvent with the key code of a released key.
Imports System.ComponentModel
Imports WMPLib

Namespace AxWMPLib

    ''' <summary>
    ''' The data of KeyUpEvent: the key code.
    ''' </summary>
    Public Class _WMPOCXEvents_KeyUpEvent
        Inherits EventArgs
        Public nKeyCode As Short

        Public Sub New(ByVal nKeyCode As Short)
            Me.nKeyCode = nKeyCode
        End Sub
    End Class

    Public Delegate Sub _WMPOCXEvents_KeyUpEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_KeyUpEvent)

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Private WithEvents pCore As New PlayerCore
        Private pOcxState As AxHost.State
        Private pInitializing As Boolean

        Public Event KeyUpEvent As _WMPOCXEvents_KeyUpEventHandler

        Public Sub New()
            SetStyle(ControlStyles.Selectable Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            BackColor = Color.Black
            ForeColor = Color.White
            Size = New Size(250, 45)
        End Sub

        ''' <summary>
        ''' The saved state of the control from the form's resources; kept, not read.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State
            Get
                Return pOcxState
            End Get
            Set(value As AxHost.State)
                pOcxState = value
            End Set
        End Property

        Public Property URL As String
            Get
                Return pCore.URL
            End Get
            Set(value As String)
                pCore.URL = value
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property playState As WMPPlayState
            Get
                Return pCore.playState
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property Ctlcontrols As IWMPControls
            Get
                Return pCore
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property settings As IWMPSettings
            Get
                Return pCore
            End Get
        End Property

        Public Sub close()
            pCore.close()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            pInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            pInitializing = False
            Invalidate()
        End Sub

        Private Sub pCore_StateChanged() Handles pCore.StateChanged
            If Not pInitializing Then Invalidate()
        End Sub

        ''' <summary>
        ''' Like the player's own window, the control keeps its keys: they do not pass through the
        ''' form's key preview and are reported by KeyUpEvent instead.
        ''' </summary>
        Protected Overrides Function ProcessKeyMessage(ByRef m As Message) As Boolean
            Return ProcessKeyEventArgs(m)
        End Function

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Return True
        End Function

        Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
            MyBase.OnKeyUp(e)
            RaiseEvent KeyUpEvent(Me, New _WMPOCXEvents_KeyUpEvent(CShort(e.KeyCode)))
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Focus()
            If e.Button = MouseButtons.Left Then
                If pCore.playState = WMPPlayState.wmppsPlaying Then
                    pCore.pause()
                Else
                    pCore.play()
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            pCore.volume += If(e.Delta > 0, 5, -5)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim strState As String
            Select Case pCore.playState
                Case WMPPlayState.wmppsPlaying
                    strState = "Playing"
                Case WMPPlayState.wmppsPaused
                    strState = "Paused"
                Case WMPPlayState.wmppsStopped, WMPPlayState.wmppsReady
                    strState = "Stopped"
                Case Else
                    strState = "No media"
            End Select
            Dim strName As String = ""
            If pCore.URL <> "" Then strName = System.IO.Path.GetFileName(pCore.URL.Replace("\", "/"))
            Dim strText As String = strState & "  " & strName & vbCrLf & "Volume " & pCore.volume.ToString
            TextRenderer.DrawText(e.Graphics, strText, Font, ClientRectangle, ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub
    End Class

End Namespace
