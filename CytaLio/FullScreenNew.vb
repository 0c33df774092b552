' Holds the declaration half of a full-screen Windows Form: the menu, toolbar, timer and layout
' controls it raises events from, the song, playlist, paging and editing state its other members
' share, and the native Win32 signatures it calls. The constructor runs InitializeComponent before
' anything else, so the control fields are populated before any handler or later code uses them.
' Dispose releases the designer's component container and then always hands off to the base Form,
' even if that release throws. Many fields get their starting values here, so the rest of the
' class reads a known state on first use.
#Region "Imports"
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports CytaLio.clsMusicXML
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports GdPicture14
Imports System.Drawing.Imaging
Imports WMPLib
Imports Syncfusion.Windows.Tools.Controls

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FullScreenNew
    Inherits Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that any Handles clauses in this class are attached when the designer
    ''' assigns these controls; assigning a new control to one of these fields moves those handlers
    ''' to the new instance.
    ''' </summary>
    Friend WithEvents tsmWhite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmCloseMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEscape As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPlaylist As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MoveUpToolStripMenuIitem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveFromPlaylistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents nmuPlaylistAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayNowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblpaging As System.Windows.Forms.Label
    Friend WithEvents tsEditNotes As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents tsbRBroad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbRMedium As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbRFine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCancelEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tlpAudio As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

    Private m_closed As Boolean

#Region "Properties, Picture Variables & Locals"
    ''' <summary>
    ''' Define a property to hold the value of the index of the playlist
    ''' </summary>
    Public PLIndex As Integer
    ''' <summary>
    ''' Define a property to hold the song being edited in this Form
    ''' </summary>
    Public mySong As Song
    ''' <summary>
    ''' Define variable for position in the pictures array
    ''' </summary>
    Private intPos As Integer = 0
    ''' <summary>
    ''' Define number of pictures in the pictures array
    ''' </summary>
    Private imgCount As Integer = 0
    ''' <summary>
    ''' Define current image
    ''' </summary>
    Public curImage As Integer = 1
    ''' <summary>
    ''' Define image to start paging on 
    ''' </summary>
    Private imgToPage As Integer = 1
    ''' <summary>
    ''' Text Font Size
    ''' </summary>
    Dim dFSize As Single
    ''' <summary>
    ''' Where playlist retrieving song from
    ''' </summary>
    Dim pPlaylist As Boolean = False
    ''' <summary>
    ''' Type of list being retrieved
    ''' </summary>
    Public listType As Integer
    ''' <summary>
    ''' Define the child notes form
    ''' </summary>
    Dim frmNotes As SongNotes = New SongNotes

    ''' <summary>
    ''' Left as Nothing here, unlike frmNotes, which is created along with the form, so code must
    ''' assign it before use.
    ''' </summary>
    Private frmTempo As Tempo

    Dim mbDoFirst As Boolean = True

    Dim showCaret As Boolean

    ''' <summary>
    ''' These line positions all start at zero and are shared by every method that reads or updates
    ''' them.
    ''' </summary>
    Dim topLine As Integer = 0
    Dim nextNon_spaceLine As Integer = 0
    Dim prevNon_spaceLine As Integer = 0
    Dim next_spaceLine As Integer = 0
    Dim prev_spaceLine As Integer = 0


    ''' <summary>
    ''' Win32 GetKeyState: the high-order bit of the result is set while the given virtual key is
    ''' down, so a negative return means the key is currently pressed.
    ''' </summary>
    <DllImport("user32", CharSet:=CharSet.Ansi, ExactSpelling:=True, _
     SetLastError:=True)> _
    Private Shared Function GetKeyState(nVirtKey As Integer) As Integer
    End Function

    ''' <summary>
    ''' Standard Windows virtual-key codes for the left and right mouse buttons and the four arrow
    ''' keys, used as arguments to GetKeyState.
    ''' </summary>
    Private Const VK_LBUTTON As Integer = 1
    Private Const VK_LEFT As Integer = 37
    Private Const VK_RBUTTON As Integer = 2
    Private Const VK_RIGHT As Integer = 39
    Private Const VK_UP As Integer = 38
    Private Const VK_DOWN As Integer = 40

    ''' <summary>
    ''' Win32 HideCaret hides the caret only if it belongs to the given window. Hides are
    ''' cumulative, so each call needs a matching ShowCaret before the caret reappears.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, _
        SetLastError:=True)> _
     Private Shared Function HideCaret( _
         ByVal hwnd As IntPtr) _
         As Integer
    End Function

    ''' <summary>
    ''' is music displayed
    ''' </summary>
    Private mbMusicDisplayed As Boolean = False

    ''' <summary>
    ''' Define the main picturebox as type GDPicture 
    ''' </summary>
    Dim WithEvents pb As GdPicture14.GdViewer

    Private mbpbUp As Boolean

    ''' <summary>
    ''' Uses the Visual Basic Collection type, which is indexed from one rather than zero.
    ''' </summary>
    Private pImageCtl As imagectl
    Private pcolImgCtls As Collection
    Public rtbhidden As RichTextBoxPrintCtrl
    Private rtbtrans As RichTextBoxPrintCtrl
    Private rtbfNotes As RichTextBoxPrintCtrl
    Private rtbCapo As RichTextBoxPrintCtrl
    Private tpb As TextToPictureBox
    Public curChordsheet As Integer
    Private curPage As Integer
    Private imgY As Integer
    Private TitleHeight As Integer
    Public mbFirst As Boolean
    Private dtTime As Date
    Private pw As Integer = 211
    Private ph As Integer = 300
    Private strFretNo As String
    Private mbTextEditing As Boolean = False
    Private mbSaved As Boolean
    Private curPLSong As PLSong
    Private curSong As Song
    Private curRow As DataRow
    Private mbEscaping As Boolean = False
    Public mbEditNotes As Boolean
    Private curAutoPL As Boolean
    Private mbAddPL As Boolean
    Public mbDisplayNow As Boolean
    Private mbEditMode As Boolean
    Private mbaction As Boolean = False
    Private mbPLfirst As Boolean = True
    Private mbNavScrollLeft As Boolean
    Private intpadding As Integer = 0
    Private intscrollposX As Integer = 0
    Private currentPoint As Point
    Private ptStored As Boolean = False
    Private mbDefaultStarted As Boolean = False
    Private intctlsWidth As Integer = 0
    Private me_backcolor As Color
    Private intCurDisplay As Integer
    Private mbkeydown As Boolean = False
    Private mbTabletMode As Boolean = False
    Private oskProcess As Process
    Private mbadded As Boolean

#End Region


    ''' <summary>
    ''' Turns off WOW64 file-system redirection for the calling thread of a 32-bit process on 64-bit
    ''' Windows. The value returned through oldvalue must be passed unchanged to
    ''' Wow64RevertWow64FsRedirection to restore redirection.
    ''' </summary>
    <DllImport("kernel32", CharSet:=CharSet.Ansi, ExactSpelling:=True, _
    SetLastError:=True)> _
    Private Shared Function Wow64DisableWow64FsRedirection(ByRef oldvalue As Int64) As Boolean
    End Function

    <DllImport("kernel32", CharSet:=CharSet.Ansi, ExactSpelling:=True, _
        SetLastError:=True)> _
    Private Shared Function Wow64RevertWow64FsRedirection(ByVal oldvalue As Int64) As Boolean
    End Function

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents controls and their handlers only
    ''' exist after it completes.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base Form's Dispose runs even if disposing the component
        ' container raises an exception.
        Try
            ' The container is Nothing when no designer component was ever added. It is released
            ' only on an explicit Dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form receives the same disposing flag, so that it can release its own
            ' window handle and child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
