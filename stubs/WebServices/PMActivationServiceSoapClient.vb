' Stand-in for the activation web service client
' (PMActivationServiceReference.PMActivationServiceSoapClient), a licence server: it registers
' nobody, so every registration answer is False.
Namespace PMActivationServiceReference

    Public Class PMActivationServiceSoapClient

        Public Function registerPMEssentials(ByVal email As String, ByVal title As String, ByVal forename As String, ByVal surname As String, ByVal country As String) As Boolean
            Return False
        End Function

    End Class

End Namespace
