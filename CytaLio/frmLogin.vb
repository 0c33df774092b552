''' <summary>
''' The dialog that hosts the sign-in control: it offers the kept user name and closes once the
''' control has signed in. The control's Register link opens the registration dialog.
''' </summary>
Public Class frmLogin

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AddHandler ctlLogin.OK.Click, AddressOf OK_Click
        AddHandler ctlLogin.llRegister.LinkClicked, AddressOf llRegister_LinkClicked
        AcceptButton = ctlLogin.OK
        CancelButton = ctlLogin.Cancel
        ctlLogin.LoadSettings()
    End Sub

    ' Runs after the control's own click_OK, which signs in.
    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs)
        If ctlLogin.IsValid Then
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub llRegister_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
        Using frm As New EssentialsActivation
            frm.ShowDialog(Me)
        End Using
    End Sub

End Class
