' Stores and reads the preferred interface language under a per-user registry key.
' WriteRegistryKeyLangauge saves the value, and ReadRegistryKeyLangauge loads it into
' sPreferredUICulture.
Option Compare Text
Imports BLFOPhong
Imports Microsoft.Win32 'for registry entry

Public Class mSubFunction
    Public Shared Function WriteRegistryKeyLangauge(ByRef sWrite As String) As Boolean
        Dim regKey As RegistryKey
        If Registry.CurrentUser.GetValue("ZennoLix\FOManagment\UILangauge") = Nothing Then
            regKey = Registry.CurrentUser.CreateSubKey("Software\ZennoLix\FOManagment\UILanguage")
        End If
        regKey.SetValue("UILanguage", sWrite)
        regKey.Close()
        Return True
    End Function
    Public Shared Function ReadRegistryKeyLangauge() As Boolean
        Try
            ' OpenSubKey returns Nothing when the key is absent, so a missing key or value ends in
            ' the Catch, which clears sPreferredUICulture and returns False.
            Using regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\\ZennoLix\\FOManagment\\UILanguage")
                sPreferredUICulture = regKey.GetValue("UILanguage").ToString
            End Using
            Return True
        Catch
            sPreferredUICulture = Nothing
            Return False
        End Try
    End Function


End Class
