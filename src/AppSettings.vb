' Keeps per-user settings as indented JSON under local application data. LoadSettings must run
' before Settings is read, since the field starts as Nothing. When the file is absent, unreadable
' or holds null, defaults are created and saved at once.
Imports System.IO
Imports System.Text.Json

Public Module SettingsManager
    Private ReadOnly settingsPath As String = Path.Combine(
        Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
        "WinTagEnter", "settings.json")

    Public Settings As AppSettings = Nothing

    Public Sub LoadSettings()
        Try
            Dim folder = Path.GetDirectoryName(settingsPath)
            If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)

            If File.Exists(settingsPath) Then
                Settings = JsonSerializer.Deserialize(Of AppSettings)(File.ReadAllText(settingsPath))
            End If
        Catch ex As Exception
        End Try

        If Settings Is Nothing Then
            Settings = New AppSettings
            Call SaveSettings()
        End If

    End Sub

    ''' <summary>
    ''' Relies on LoadSettings having created the folder, and write errors are not caught here, so
    ''' they reach the caller.
    ''' </summary>
    Public Sub SaveSettings()
        Dim json = JsonSerializer.Serialize(Settings, New JsonSerializerOptions With {.WriteIndented = True})
        File.WriteAllText(settingsPath, json)
    End Sub
End Module


Public Class AppSettings
    Public Property UserLang As String = "en-US"
    Public Property Thema As LayoutTheme = LayoutTheme.Blue
End Class
