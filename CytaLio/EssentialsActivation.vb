' Collects a user's name, email, country and agreement to terms, then registers them through a
' SOAP activation web service. ValidEntries checks the fields and records both the message to show
' and the control to focus, which the OK handler then uses. On success the registered flag is
' saved and the dialog closes with OK; on failure or error the dialog stays open so the user can
' retry.
Imports System.Text.RegularExpressions

Public Class EssentialsActivation

    Dim strErrMessage As String = ""
    Dim ctl As Control
    Dim strTitle As String = ""
    Private strCountry As String

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click

        If ValidEntries() = False Then
            ' The error text is passed as both the message and the caption.
            showInfoMessage(strErrMessage, strErrMessage, "OK", "")
            ctl.Focus()
            Exit Sub
        End If

        If IsConnected() = False Then
            ShowInfoMessage(LanguageStrings.getLangWebMsg("An internet connection is required"), LanguageStrings.getLangWebMsg("No connection detected"), "OK", "")
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        Dim frm = New frmWait()
        frm.lblwait.Text = LanguageStrings.getLangMessage("Please wait ...")
        frm.FormBorderStyle = FormBorderStyle.FixedSingle
        ' Every result path below must dispose frm (under Mono, Close leaves it open while this dialog is modal) and re-enable this form and MDIMain.
        Enabled = False
        MDIMain.Enabled = False
        frm.TopMost = True
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.Show()
        ' Pumps pending messages so the wait form paints before the synchronous web call blocks
        ' the UI thread.
        Application.DoEvents()
        Dim blnSuccess As Boolean

        Try
            Dim ws As New PMActivationServiceReference.PMActivationServiceSoapClient
            ' Only strCountry depends on validation having run, because ValidEntries assigns it
            ' once the country check passes.
            blnSuccess = ws.registerPMEssentials(tbemail1.Text, strTitle, tbForename.Text, tbSurname.Text, strCountry)
            frm.Dispose()
            Cursor = Cursors.Default
            Enabled = True
            MDIMain.Enabled = True
            If blnSuccess = True Then
                UserReg.SaveIsRegistered(True)
                ShowInfoMessage(LanguageStrings.getLangMessage("Thank you for registering CytaLio.") & vbNewLine & vbNewLine _
                & LanguageStrings.getLangMessage("If an update is available please download and install."),
                LanguageStrings.getLangMessage("Successful Registration"), "OK", "")
            Else
                ShowWarningMessagbox(LanguageStrings.getLangMessage("Registration has failed.") & vbNewLine &
                LanguageStrings.getLangMessage("Please make sure you use a valid email address or") & vbNewLine &
                LanguageStrings.getLangWebMsg("check your internet connection and try again later."), LanguageStrings.getLangMessage("Registration has failed."), "OK", "")
                ' Leaves the dialog open with no DialogResult set, so the user can correct the
                ' entries and press OK again.
                Exit Sub
            End If
        Catch ex As Exception
            frm.Dispose()
            Cursor = Cursors.Default
            Enabled = True
            MDIMain.Enabled = True
            ShowMessageBox(LanguageStrings.getLangMessage("Registration has failed with an error:") & vbNewLine & ex.Message & vbNewLine &
            LanguageStrings.getLangMessage("Please make sure you use a valid email address or") & vbNewLine &
            LanguageStrings.getLangWebMsg("check your internet connection and try again later."), LanguageStrings.getLangMessage("Registration has failed."), "OK", "")
            Exit Sub
        End Try

        ' Only a successful registration reaches this point, since every failure path exits above.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Function ValidEmail(ByVal sCheckEmailAddress As String) As Boolean

        Dim bv As Boolean
        Try
            bv = Regex.IsMatch(sCheckEmailAddress, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$")
            Return bv
        Catch ex As Exception
            ' Any exception, such as a null input, counts as an invalid address.
            Return False
        End Try

    End Function

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Function ValidEntries() As Boolean

        ValidEntries = True
        ' Gives OK_Button_Click a control to focus even when every check passes.
        ctl = tbForename

        If ValidEntries = True Then
            If tbForename.Text = "" Then
                ValidEntries = False
                ctl = tbForename
                strErrMessage = "Please enter your first name!"
            End If
        End If

        If ValidEntries = True Then
            If tbSurname.Text = "" Then
                ValidEntries = False
                ctl = tbSurname
                strErrMessage = "Please enter your last name!"
            End If
        End If

        ' Unlike the name checks, this runs even after an earlier failure. With a blank forename
        ' and a bad email, the email message and focus win.
        If Not ValidEmail(tbemail1.Text) Then
            ValidEntries = False
            ctl = tbemail1
            strErrMessage = LanguageStrings.getLangMessage("Invalid email address!")
        End If

        If ValidEntries = True Then
            ' Both sides are trimmed here, but the untrimmed first address has already had to pass
            ' ValidEmail.
            If Trim(tbemail1.Text) <> Trim(tbemail2.Text) Then
                ValidEntries = False
                ctl = tbemail2
                strErrMessage = LanguageStrings.getLangMessage("Email addresses do not match!")
            End If
        End If

        If ValidEntries = True Then
            If cbCountry.Text = "" Then
                ValidEntries = False
                ctl = cbCountry
                strErrMessage = LanguageStrings.getLangMessage("Please select country!")
            Else
                ' strCountry is only updated when every check above has passed.
                strCountry = cbCountry.Text
            End If

        End If

        ' Also runs unconditionally, so an unticked box overrides any earlier message and moves
        ' focus to the checkbox.
        If chkAgree.Checked = False Then
            ValidEntries = False
            ctl = chkAgree
            strErrMessage = LanguageStrings.getLangMessage("Please acknowledge that you agree to the Terms and Conditions")
        End If

        Return ValidEntries

    End Function

    Private Sub Activation_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If colCountries Is Nothing = True Then
            setCountries()
        End If
        ' colCountries is filled by setCountries when it has not been built yet, before the combo
        ' box is bound to it.
        cbCountry.DataSource = colCountries
        If cbCountry.Items.Count > 0 Then
            ' The default country is set only when the bound list has items.
            cbCountry.Text = "UNITED KINGDOM"
        End If
        Try
            Select Case CurrentUser.UserLanguage
                Case "French"
                    PictureBox2.Image = My.Resources.essentialsActivationfr002
                Case "German"
                    PictureBox2.Image = My.Resources.essentialsactivationde

                Case Else
                    PictureBox2.Image = My.Resources.EssentialsActivation002
            End Select
        Catch ex As Exception
            ' Any failure while choosing the language-specific image falls back to the default
            ' image.
            PictureBox2.Image = My.Resources.EssentialsActivation002
        End Try


    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        buyPro()
    End Sub

    Private Sub llTerms_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llTerms.LinkClicked
        'goes to main website homepage
        Try

            ' Any exception from opening the link is swallowed, so a failed launch leaves the
            ' dialog unaffected.
            PMProdetails.PMSoftwareLink("https://vendor-site.example")
        Catch ex As Exception

        End Try


    End Sub


End Class
