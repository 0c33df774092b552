''' <summary>
''' Holds whether the user is registered and the user's token key, both read from the user's
''' registry key when the object is made. If the key itself does not exist, GetValue returns
''' Nothing, so an IsRegistered value of "False" is written first; the flag is then read back
''' through CBool and the token defaults to "0". SaveToken and SaveIsRegistered write the registry
''' first and then update the cached fields, which the properties return without reading the
''' registry again.
''' </summary>
Public Class UserRegistration
    Private pRegistered As Boolean = False
    Private pTokenKey As String = "0"
    Private userAppSetting As String = "HKEY_CURRENT_USER\SOFTWARE\VeldaRa 5"


    Public Property IsRegistered As Boolean
        Get
            Return pRegistered
        End Get
        Set(value As Boolean)
            pRegistered = value
        End Set
    End Property

    Public Property TokenKey As String
        Get
            If pTokenKey Is Nothing Then pTokenKey = "0"
            Return pTokenKey
        End Get
        Set(value As String)
            pTokenKey = value
        End Set
    End Property


    Private Sub getRegistrationSettings()

        If My.Computer.Registry.GetValue(userAppSetting, "IsRegistered", "False") Is Nothing Then
            My.Computer.Registry.CurrentUser.CreateSubKey("IsRegistered")
            My.Computer.Registry.SetValue(userAppSetting, "IsRegistered", "False")
            pRegistered = False
        End If

        pRegistered = CBool(My.Computer.Registry.GetValue(userAppSetting, "IsRegistered", "False"))
        pTokenKey = CStr(My.Computer.Registry.GetValue(userAppSetting, "TokenKey", "0"))

    End Sub


    Public Sub SaveToken(ByVal NewTokenKey As String)
        My.Computer.Registry.SetValue(userAppSetting, "TokenKey", NewTokenKey.ToString)
        pTokenKey = NewTokenKey
    End Sub

    Public Sub SaveIsRegistered(ByVal newIsRegistered As Boolean)
        My.Computer.Registry.SetValue(userAppSetting, "IsRegistered", newIsRegistered)
        pRegistered = newIsRegistered
    End Sub


    Public Sub New()
        getRegistrationSettings()
    End Sub

End Class
