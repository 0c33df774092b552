''' <summary>
''' The help page: the dialog opens the page given to it in the web browser when it shows, and
''' keeps a link to open it again. A page that cannot be opened is said in the dialog.
''' </summary>
Public Class PMPro
    Private pURL As String

    Public Sub New(ByVal strURL As String)
        InitializeComponent()
        pURL = strURL
        llURL.Text = strURL
    End Sub

    Private Sub PMPro_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        OpenPage()
    End Sub

    Private Sub llURL_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llURL.LinkClicked
        OpenPage()
    End Sub

    Private Sub OpenPage()
        Try
            PMProdetails.PMSoftwareLink(pURL)
            llURL.LinkVisited = True
        Catch ex As Exception
            lblInfo.Text = "The help page could not be opened: " & ex.Message
        End Try
    End Sub
End Class
