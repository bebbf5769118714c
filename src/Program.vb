Module Program

    ''' <summary>
    ''' Start: settings, the saved language before any form is made, then frmHlavni's default
    ''' instance as the main window.
    ''' </summary>
    <STAThread>
    Sub Main()
        SettingsManager.LoadSettings()
        Lang.PrepnoutJazyk(SettingsManager.Settings.UserLang)
        Application.Run(frmHlavni)
    End Sub
End Module
