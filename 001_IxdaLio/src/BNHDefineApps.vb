Imports Microsoft.Win32

''' <summary>
''' Application settings kept in the registry.
''' </summary>
Public Class BNHDefineApps
    ''' <summary>
    ''' The UI culture name chosen by the user (HKCU Software\ZennoLix\FOManagment\UILanguage,
    ''' value UILanguage); "" when none is set.
    ''' </summary>
    Public Shared Function ReadRegistryKeyLangauge() As String
        Try
            Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\ZennoLix\FOManagment\UILanguage")
            If regKey Is Nothing Then Return ""
            Dim oValue As Object = regKey.GetValue("UILanguage")
            regKey.Close()
            If oValue Is Nothing Then Return ""
            Return oValue.ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class

''' <summary>
''' The same settings under their other name.
''' </summary>
Public Class ZENLETECDefineApps
    ''' <summary>Outlet an invoice is written for (0 = front office); the invoice form takes any number.</summary>
    Public Enum TypeOutetCode
        FrontOffice = 0
    End Enum

    ''' <summary>The UI culture name chosen by the user, as BNHDefineApps.ReadRegistryKeyLangauge.</summary>
    Public Shared Function ReadRegistryKeyLangauge() As String
        Return BNHDefineApps.ReadRegistryKeyLangauge()
    End Function
End Class
