''' <summary>
''' Keeps settings as text in the registry under Software\AppName\Section, in the shapes of VB's
''' own SaveSetting and GetSetting. True picks the current user's hive, False the machine's.
''' </summary>
Public Class CSettings
    Dim Hive As Microsoft.Win32.RegistryKey

    Public Sub New(ByVal CurrentUser As Boolean)
        If CurrentUser Then
            Hive = Microsoft.Win32.Registry.CurrentUser
        Else
            Hive = Microsoft.Win32.Registry.LocalMachine
        End If
    End Sub

    Public Sub SaveSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, ByVal Setting As String)
        Using SectionKey As Microsoft.Win32.RegistryKey = Hive.CreateSubKey("Software\" & AppName & "\" & Section)
            SectionKey.SetValue(Key, Setting)
        End Using
    End Sub

    ''' <summary>
    ''' This gives DefaultValue where nothing was saved.
    ''' </summary>
    Public Function GetSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String) As String
        Using SectionKey As Microsoft.Win32.RegistryKey = Hive.OpenSubKey("Software\" & AppName & "\" & Section)
            If SectionKey Is Nothing Then
                Return DefaultValue
            End If
            Return CStr(SectionKey.GetValue(Key, DefaultValue))
        End Using
    End Function

End Class
