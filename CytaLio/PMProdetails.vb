''' <summary>
''' Links to the product's web pages.
''' </summary>
Public Module PMProdetails

    ''' <summary>
    ''' Opens the page in the browser: through the shell on Windows, through xdg-open elsewhere.
    ''' </summary>
    Public Sub PMSoftwareLink(ByVal strUrl As String)
        Try
            If Environment.OSVersion.Platform = PlatformID.Unix Or Environment.OSVersion.Platform = PlatformID.MacOSX Then
                Dim psi As New ProcessStartInfo("xdg-open", """" & strUrl & """")
                psi.UseShellExecute = False
                Process.Start(psi)
            Else
                Process.Start(strUrl)
            End If
        Catch ex As Exception
            ShowWarningMessagbox(LanguageStrings.getLangMessage("Cannot open the page") & " " & strUrl & vbNewLine & ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub

End Module
