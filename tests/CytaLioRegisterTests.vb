''' <summary>
''' Exercises the registration dialog: the check on each entry, a refused registration, the country
''' list and picture, and the pages its link and picture open. Fill puts valid entries into a shown
''' form, so each test changes only what it examines. The activation client answers every
''' registration with False, so a submission can only fail.
''' </summary>
Public Class CytaLioRegisterTests
    Inherits CytaLioTestBase

    Private Function OpenFilled() As CytaLio.EssentialsActivation
        StartProgram()
        Dim frm As New CytaLio.EssentialsActivation
        frm.Show()
        Return Fill(frm)
    End Function

    Private Shared Function Fill(frm As CytaLio.EssentialsActivation) As CytaLio.EssentialsActivation
        frm.tbForename.Text = "Jo"
        frm.tbSurname.Text = "Bloggs"
        frm.tbemail1.Text = "jo@example.org"
        frm.tbemail2.Text = "jo@example.org"
        frm.chkAgree.Checked = True
        Return frm
    End Function

    <Fact>
    Public Sub EachEntryIsCheckedWithItsMessageAndFocus()
        Dim frm As CytaLio.EssentialsActivation = OpenFilled()
        ' Each failed check must show one box whose caption and text are both the message, and
        ' must move focus to the entry at fault.
        Dim check = Sub(focus As Control, message As String)
                        Using boxes As New Dialogs
                            frm.OK_Button.PerformClick()
                            Assert.Equal({message & ": " & message}, boxes.Seen)
                        End Using
                        Assert.Same(focus, frm.ActiveControl)
                    End Sub
        frm.tbForename.Text = ""
        check(frm.tbForename, "Please enter your first name!")
        frm.tbForename.Text = "Jo"
        frm.tbSurname.Text = ""
        check(frm.tbSurname, "Please enter your last name!")
        frm.tbSurname.Text = "Bloggs"
        ' This address is expected to be rejected as invalid. The next one is valid but differs
        ' from the second box, so focus must go to that second box.
        frm.tbemail1.Text = "jo@example"
        check(frm.tbemail1, "Invalid email address!")
        frm.tbemail1.Text = "jo@example.com"
        check(frm.tbemail2, "Email addresses do not match!")
        frm.tbemail1.Text = "jo@example.org"
        frm.cbCountry.Text = ""
        check(frm.cbCountry, "Please select country!")
        frm.cbCountry.Text = "FRANCE"
        frm.chkAgree.Checked = False
        check(frm.chkAgree, "Please acknowledge that you agree to the Terms and Conditions")
    End Sub

    <Fact>
    Public Sub TheServiceRefusesTheDialogStaysOpenAndTheWaitWindowGoes()
        Dim main As CytaLio.MDIMain = StartProgram()
        Dim seen As New List(Of String)
        Dim openAfterTry As New List(Of Boolean)
        ' The menu opens the dialog modally: it is driven from a timer while it is up.
        Using boxes As New Dialogs, tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     Dim frm As CytaLio.EssentialsActivation = Application.OpenForms.OfType(Of CytaLio.EssentialsActivation).FirstOrDefault
                                     If frm Is Nothing OrElse Not frm.Visible Then Return
                                     tmr.Stop()
                                     For i As Integer = 1 To 2
                                         Fill(frm).OK_Button.PerformClick()
                                         ' After each refused try the dialog must still be shown
                                         ' and enabled, and the main window enabled again.
                                         openAfterTry.Add(frm.Visible And frm.Enabled And main.Enabled)
                                     Next
                                     seen.AddRange(boxes.Seen)
                                     frm.Cancel_Button.PerformClick()
                                 End Sub
            tmr.Start()
            main.mnuRegister.PerformClick()
        End Using
        Assert.Equal(2, seen.Count)
        Assert.StartsWith("Registration has failed.: Registration has failed.", seen(0))
        Assert.Equal({True, True}, openAfterTry)
        ' No wait window may stay open, and no registration may be recorded.
        Assert.Empty(Application.OpenForms.OfType(Of CytaLio.frmWait))
        Assert.False(New CytaLio.UserRegistration().IsRegistered)
    End Sub

    <Fact>
    Public Sub CountriesAreListedAndThePictureFollowsTheLanguage()
        StartProgram()
        ' The language is set before the form is created, so the French picture is the one to
        ' expect.
        CytaLio.CurrentUser.UserLanguage = "French"
        Dim frm As New CytaLio.EssentialsActivation
        frm.Show()
        Assert.True(frm.cbCountry.Items.Count > 50)
        Assert.Equal("UNITED KINGDOM", frm.cbCountry.Text)
        Dim shown As Bitmap = CType(frm.PictureBox2.Image, Bitmap)
        ' The blank placeholders differ only in height.
        Assert.Equal(CytaLio.My.Resources.essentialsActivationfr002.Size, shown.Size)
        Assert.NotEqual(CytaLio.My.Resources.EssentialsActivation002.Size, shown.Size)
    End Sub

    <Fact>
    Public Sub TheTermsLinkAndThePictureOpenTheirPages()
        StartProgram()
        ' A stand-in browser opener on the PATH notes each page it is asked to open.
        Dim log As String = IO.Path.Combine(DataFolder, "opened.txt")
        ' A shell script named xdg-open appends its first argument to a log. With its folder put
        ' first on PATH, it runs ahead of any other whenever a page is opened through xdg-open.
        Dim opener As String = IO.Path.Combine(DataFolder, "xdg-open")
        IO.File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & log & "'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x """ & opener & """").WaitForExit()
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", DataFolder & ":" & path)
        Try
            Dim frm As New CytaLio.EssentialsActivation
            frm.Show()
            Invoke(frm.llTerms, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(frm.llTerms.Links(0)))
            Invoke(frm.PictureBox2, "OnClick", EventArgs.Empty)
            Dim waited As Integer = 0
            ' The opener runs in other processes, so the test polls up to 50 times at 100 ms
            ' (about 5 seconds) for both lines.
            While waited < 50 AndAlso (Not IO.File.Exists(log) OrElse IO.File.ReadAllLines(log).Length < 2)
                Threading.Thread.Sleep(100)
                waited += 1
            End While
            Assert.Equal({"https://vendor-site.example", "https://vendor-site.example"}, IO.File.ReadAllLines(log))
        Finally
            ' PATH is put back even when an assertion fails, so later tests see the usual search
            ' path.
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
    End Sub
End Class
