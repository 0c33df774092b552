Imports System.Reflection
Imports Microsoft.Win32
Imports VistaDB.Provider

''' <summary>
''' Set-up shared by the CytaLio tests: the program started on a fresh library, the user's
''' registry values and PM5_ACCOUNTS put back afterwards.
''' </summary>
Public MustInherit Class CytaLioTestBase
    Implements IDisposable

    Protected Const AppKey As String = "HKEY_CURRENT_USER\SOFTWARE\VeldaRa 5"
    Private Shared ReadOnly Names As String() = {"Username", "UserLanguage", "DataFolder", "UserGuid", "IsRegistered", "TokenKey"}
    Private ReadOnly saved As New Dictionary(Of String, Object)
    Private ReadOnly savedAccounts As String = Environment.GetEnvironmentVariable("PM5_ACCOUNTS")
    Protected DataFolder As String

    Protected Sub New()
        For Each n As String In Names
            saved(n) = Registry.GetValue(AppKey, n, Nothing)
        Next
        CytaLio.curSongs.Clear()
        CytaLio.gUserName = ""
        CytaLio.CurrentUser.UserLanguage = "English"
    End Sub

    ''' <summary>Starts the program's main window on a new (or the given) data folder.</summary>
    Protected Function StartProgram(Optional folder As String = Nothing) As CytaLio.MDIMain
        DataFolder = If(folder, IO.Path.Combine(IO.Path.GetTempPath(), "cytalio-" & Guid.NewGuid.ToString("N")))
        Registry.SetValue(AppKey, "DataFolder", DataFolder)
        CytaLio.My.MyProject.Forms.MDIMain = Nothing
        Dim main As CytaLio.MDIMain = CytaLio.My.MyProject.Forms.MDIMain
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    Protected Shared Function Sql(text As String, ParamArray values() As Object) As Object
        Using con As New VistaDBConnection(CytaLio.dbConnections.curConString)
            con.Open()
            Dim cmd As New VistaDBCommand(text, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Protected Shared Sub Invoke(target As Object, method As String, ParamArray args() As Object)
        Dim t As Type = target.GetType
        Dim m As MethodInfo = Nothing
        While m Is Nothing
            m = t.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            t = t.BaseType
        End While
        m.Invoke(target, args)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        CytaLio.My.MyProject.Forms.MDIMain = Nothing
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\VeldaRa 5")
            For Each n As String In Names
                If saved(n) Is Nothing Then k.DeleteValue(n, False) Else k.SetValue(n, saved(n))
            Next
        End Using
        Environment.SetEnvironmentVariable("PM5_ACCOUNTS", savedAccounts)
        Try
            If DataFolder IsNot Nothing Then IO.Directory.Delete(DataFolder, True)
        Catch ex As Exception
        End Try
    End Sub
End Class

''' <summary>
''' Answers the message boxes that show while it lives, in the given order (OK when none is left),
''' and keeps "caption: text" of each.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As Queue(Of DialogResult)
    Private WithEvents tmr As New Timer With {.Interval = 50}

    Public Sub New(ParamArray answers() As DialogResult)
        Me.answers = New Queue(Of DialogResult)(answers)
        tmr.Start()
    End Sub

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                Dim text As Object = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                Seen.Add(f.Text & ": " & CStr(text))
                f.DialogResult = If(answers.Count > 0, answers.Dequeue, DialogResult.OK)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
    End Sub
End Class

''' <summary>
''' Keys typed as Mono's message loop hands them on: to the control that has the focus (none: the
''' key is lost), through PreProcessMessage (where dialog keys such as arrows may move the focus),
''' then to that control's window procedure; Control held down in Mono's keyboard state.
''' </summary>
Public Module Keyboard
    Private ReadOnly X11 As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11")
    Private ReadOnly GetFocus As MethodInfo = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("GetFocus", BindingFlags.NonPublic Or BindingFlags.Static)

    ''' <summary>Types key (with Keys.Control if held); typed, when given, is the character it makes.</summary>
    Public Sub TypeKey(key As Keys, Optional typed As Integer = 0)
        Dim kb As Object = X11.GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim state As Byte() = CType(kb.GetType.GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(kb), Byte())
        state(Keys.ControlKey) = If((key And Keys.Control) = Keys.Control, CByte(&H80), CByte(0))
        Try
            Dim c As Control = Nothing
            For Each msg As Integer In If(typed = 0, {&H100, &H101}, {&H100, &H102, &H101})
                ' The character goes where its key went down, as TranslateMessage posts it.
                If msg <> &H102 Then c = Control.FromHandle(CType(GetFocus.Invoke(Nothing, Nothing), IntPtr))
                If c Is Nothing Then Exit For
                Dim m As Message = Message.Create(c.Handle, msg, New IntPtr(If(msg = &H102, typed, key And Keys.KeyCode)), IntPtr.Zero)
                If Not c.PreProcessMessage(m) Then GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {m})
            Next
        Finally
            state(Keys.ControlKey) = 0
        End Try
        Application.DoEvents()
    End Sub
End Module
