''' <summary>
''' Checks the window shown when the app starts with no licence and a saved language of cs-CZ; the
''' predicate given to Start records one snapshot of several fields once Okno is visible, then
''' returns True.
''' </summary>
<Collection("UI")>
Public Class StartTests

    <Fact>
    Public Sub Start_bez_licence_okno_s_licenci_None_a_ulozenym_jazykem()
        Spust(Sub()
                  SettingsManager.LoadSettings()
                  SettingsManager.Settings.UserLang = "cs-CZ"
                  SettingsManager.SaveSettings()
                  Dim videno As String = Nothing
                  Start(Function()
                            ' The videno check makes the snapshot happen only once, however often
                            ' Start evaluates the predicate.
                            If videno Is Nothing AndAlso Okno.Visible Then
                                Dim f = Okno()
                                Pole(Of MyTabSelect)(f, "TabPage2").ActivateTab()
                                videno = $"{f.t_no_license.Visible} {f.pn_CreateLogin.Enabled} {f.ToolLicence.Text} {f.lb_Verze.Text} {Pole(Of MyTabSelect)(f, "TabPage1").nadpis} {f.Controls.OfType(Of MyTabSelect).Count}"
                            End If
                            Return videno IsNot Nothing
                        End Function)
                  Assert.Equal("True False Licence None 1.0.10.0 Přihlášení 5", videno)
              End Sub)
    End Sub
End Class
