Partial Public Class login


    ''' <summary>
    ''' Result of the latest OK or Cancel click; it starts False and callers read it through
    ''' IsValid.
    ''' </summary>
    Private mbValid As Boolean = False

    Public Function IsValid() As Boolean
        Return mbValid
    End Function

    Public Sub click_OK() Handles OK.Click
        Me.Cursor = Cursors.WaitCursor
        lblTest.Text = LanguageStrings.getLangMessage("Please wait ...")
        ' Pumps pending messages so the wait cursor and label text are drawn before the blocking
        ' web-service call below.
        System.Windows.Forms.Application.DoEvents()

        Using PM5user As New PM5WebService.PM5userSoapClient
            Try
                ' The reply is read by position: element 0 is the user ID, 1 the name, 2 the user
                ' type and 3 the email.
                Dim user As String() = PM5user.getUserDetailsPro(UsernameTextBox.Text, PasswordTextBox.Text, My.Computer.Name)

                ' The typed username is saved whether or not the login succeeds.
                GlobalVar.CurrentUser.Saveusername(UsernameTextBox.Text)

                ' An empty reply, or one whose first element is not numeric, counts as a failed
                ' login.
                If user.Length = 0 Then
                    lblTest.Text = LanguageStrings.getLangWebMsg("Invalid Login!")
                    mbValid = False
                ElseIf IsNumeric(user(0)) = False Then
                    lblTest.Text = LanguageStrings.getLangWebMsg("Invalid Login!")
                    mbValid = False
                Else
                    lblTest.Text = "Welcome, " + user(1).ToString
                    gUserID = CInt(user(0))
                    gUserName = user(1).ToString
                    gUserType = user(2).ToString
                    ' An "Expired" user type is treated the same as "Registered".
                    If gUserType = "Expired" Then gUserType = "Registered"
                    gUserEmail = user(3).ToString
                    gPassword = PasswordTextBox.Text
                    Me.Cursor = Cursors.Default
                    mbValid = True
                End If


            Catch ex As Exception
                ' Any exception inside the Try, such as a reply with fewer than four elements, is
                ' reported as a connection failure.
                mbValid = False
                Me.Cursor = Cursors.Default
                showInfoMessage(LanguageStrings.getLangWebMsg("Cannot connect, please check your internet connection"), LanguageStrings.getLangMessage("Error"), "OK", "")
            End Try
        End Using

        Me.Cursor = Cursors.Default

    End Sub


    Private Sub Cancel_Click() Handles Cancel.Click

        mbValid = False

    End Sub


    Public Sub LoadSettings()

        UsernameTextBox.Text = CurrentUser.Username
        ' gPassword is set by click_OK after a successful login.
        PasswordTextBox.Text = gPassword

        ' Focus goes to the username box when no username is stored, otherwise to the password
        ' box.
        If CurrentUser.Username = "" Then
            UsernameTextBox.Select()
        Else
            PasswordTextBox.Select()
        End If


    End Sub

    Private Sub PasswordTextBox_GotFocus(sender As Object, e As EventArgs) Handles PasswordTextBox.GotFocus
        With PasswordTextBox
            ' Selecting all text on focus lets typing replace the whole password.
            .SelectionStart = 0
            .SelectionLength = .TextLength
        End With
    End Sub


End Class
