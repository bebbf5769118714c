Imports System.Drawing

''' <summary>The window: app lock, tabs, language, theme, domain licence, checks at start, drag.</summary>
<Collection("UI")>
Public Class WindowTests

    ''' <summary>
    ''' Zamek saves a Basic licence carrying the given lock password, so the next Start meets the
    ''' lock.
    ''' </summary>
    Private Sub Zamek(heslo As String)
        DejLicenci(Licence.LicenceList.Basic)
        Hlavni.MyLicence.AppLockPassword = heslo
        Hlavni.SaveLicenceList()
    End Sub

    <Fact>
    Public Sub Zamek_pri_startu_pusti_se_spravnym_heslem_a_po_trech_chybach_skonci()
        ' msg_50 formatted with 1 and 2 gives the texts expected after the first and second wrong
        ' password.
        Dim chyba1 = String.Format(Lang.LNG("msg_50"), 1), chyba2 = String.Format(Lang.LNG("msg_50"), 2)
        ' Each case is (queued passwords, expected texts, window opens): two wrong then right
        ' opens after two msg_50 texts; three wrong adds msg_49 and does not open; a lone Nothing
        ' gives no texts and no window.
        For Each pripad In {({"spatne", "spatne", "heslo12"}, {chyba1, chyba2}, True), ({"a", "b", "c"}, {chyba1, chyba2, Lang.LNG("msg_49")}, False), ({Nothing}, {}, False)}
            Spust(Sub()
                      Zamek("heslo12")
                      For Each h In pripad.Item1
                          Hesla.Enqueue(h)
                      Next
                      ' The predicate holds only once every queued password is used up and exactly
                      ' one form is open; Start's result is compared with the case's open flag.
                      Dim otevreno = Start(Function() Hesla.Count = 0 AndAlso Application.OpenForms.Count = 1)
                      Assert.Equal(pripad.Item2, Texty)
                      Assert.Equal(pripad.Item3, otevreno)
                  End Sub)
        Next
    End Sub

    <Fact>
    Public Sub Zalozky_prepinaji_panely_a_krizek_zavre_okno()
        Spust(Sub()
                  Dim f = Otevri()
                  Klik(Pole(Of MyTabSelect)(f, "TabPage4").t_nadpis)
                  Assert.True(f.Panel4.Visible)
                  Assert.False(f.Panel1.Visible)
                  ' Tab 4's panel must sit at (35, 114) once shown.
                  Assert.Equal(New Point(35, 114), f.Panel4.Location)
                  Assert.False(Pole(Of MyTabSelect)(f, "TabPage1").IsActive)
                  Klik(f.pnClose)
                  ' Either disposal or hiding counts as closed, so the assertion holds however
                  ' pnClose closes the form.
                  Assert.True(f.IsDisposed OrElse Not f.Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub Jazyk_cestina_a_zpet_prepise_zalozky_mrizku_a_ulozi_se()
        Spust(Sub()
                  Dim f = Otevri()
                  ' Checked is set before OnMouseClick is raised so the handler sees Czech
                  ' selected; the settings are then reloaded to prove cs-CZ was saved, not only
                  ' displayed.
                  f.lng_cz.Checked = True
                  Udalost(f.lng_cz, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                  Assert.Equal("Přihlášení", Pole(Of MyTabSelect)(f, "TabPage1").t_nadpis.Text)
                  Assert.Equal("Popis tagu", f.DGV.Columns("TagNote").HeaderText)
                  Assert.Equal("Správa počítačů", f.Login_box.Text)
                  Assert.Equal("Uložit přihlášení", f.BT_SaveLogin.Text)
                  SettingsManager.LoadSettings()
                  Assert.Equal("cs-CZ", SettingsManager.Settings.UserLang)
                  ' The switch back to English also checks btLicenceReload, which the Czech half
                  ' leaves out.
                  f.lng_en.Checked = True
                  Udalost(f.lng_en, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                  Assert.Equal("Logins", Pole(Of MyTabSelect)(f, "TabPage1").t_nadpis.Text)
                  Assert.Equal("Tag description", f.DGV.Columns("TagNote").HeaderText)
                  Assert.Equal("Reload licence", f.btLicenceReload.Text)
                  Assert.True(f.lng_en.Checked)
                  SettingsManager.LoadSettings()
                  Assert.Equal("en-US", SettingsManager.Settings.UserLang)
              End Sub)
    End Sub

    <Fact>
    Public Sub Ulozene_tema_Light_dojde_do_oken()
        Spust(Sub()
                  SettingsManager.LoadSettings()
                  ' The theme is saved before Otevri; the expected red channels 235, 255 and 245
                  ' and the Gainsboro back colour are the values tied to Light.
                  SettingsManager.Settings.Thema = LayoutTheme.Light
                  SettingsManager.SaveSettings()
                  Dim f = Otevri()
                  Assert.Equal(235, CType(f.BackgroundImage, Bitmap).GetPixel(0, 0).R)
                  Assert.Equal(Color.Gainsboro.ToArgb(), f.btLicenceInfo.BackColor.ToArgb())
                  Assert.Equal(255, CType(Pole(Of MyTabSelect)(f, "TabPage1").BackgroundImage, Bitmap).GetPixel(1, 1).R)
                  ' A message box built and shown on its own checks that a second form class also
                  ' picks up the saved theme.
                  Dim m As New frmMyMsgbox With {._text = "x"}
                  m.Show()
                  Assert.Equal(245, CType(m.BackgroundImage, Bitmap).GetPixel(0, 0).R)
              End Sub)
    End Sub

    <Fact>
    Public Sub Heslo_zamku_nastavit_a_zrusit()
        Spust(Sub()
                  DejLicenci(Licence.LicenceList.Free)
                  Dim f = Otevri()
                  Klik(f.btAppLock)
                  ' ko becomes Basic only in memory and only after the first click, so that click
                  ' alone runs under Free.
                  Hlavni.MyLicence.ko = Licence.LicenceList.Basic
                  f.txtAppPass.Text = "abc" : Klik(f.btAppLock)
                  ' The value queued in Hesla before a click decides the outcome: heslo12 against
                  ' heslo12 is saved, jine12 against nove12 leaves heslo12 stored, and an empty
                  ' box clears it.
                  Hesla.Enqueue("heslo12")
                  f.txtAppPass.Text = "heslo12" : Klik(f.btAppLock)
                  Assert.Equal("heslo12", Hlavni.LoadLicence().AppLockPassword)
                  Hesla.Enqueue("jine12")
                  f.txtAppPass.Text = "nove12" : Klik(f.btAppLock)
                  Assert.Equal("heslo12", Hlavni.LoadLicence().AppLockPassword)
                  f.txtAppPass.Text = "" : Klik(f.btAppLock)
                  Assert.Equal("", Hlavni.LoadLicence().AppLockPassword)
                  ' Across the five clicks the texts must appear in this order: msg_44, msg_46,
                  ' msg_48, msg_47, msg_48, the mismatch text, msg_45.
                  Assert.Equal({"msg_44", "msg_46", "msg_48", "msg_47", "msg_48"}.Select(Function(k) Lang.LNG(k)).Concat({"Hesla se neshodují", Lang.LNG("msg_45")}), Texty)
              End Sub)
    End Sub

    <Fact>
    Public Sub Okno_zpravy_ukaze_cela_tri_tlacitka()
        Spust(Sub()
                  ' Both three-button styles are checked: each button must fit within pnButtons'
                  ' width, and the last button must return Ignore or Cancel respectively.
                  For Each styl In {MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.YesNoCancel}
                      Dim m As New frmMyMsgbox With {._style = styl}
                      m.Show()
                      Dim tlacitka = m.pnButtons.Controls.Cast(Of Button)().ToList()
                      Assert.Equal(3, tlacitka.Count)
                      Assert.All(tlacitka, Sub(b) Assert.True(b.Left >= 0 AndAlso b.Right <= m.pnButtons.Width))
                      tlacitka.Last().PerformClick()
                      Assert.Equal(If(styl = MsgBoxStyle.YesNoCancel, MsgBoxResult.Cancel, MsgBoxResult.Ignore), m._return)
                  Next
              End Sub)
    End Sub

    <Fact>
    Public Sub Otisk_domeny_dvojklikem_do_schranky()
        Spust(Sub()
                  Dim f = Otevri()
                  ' The first double-click happens before test-domain.txt exists and must give
                  ' msg_52; the second must give the fingerprint followed by msg_51.
                  Udalost(f.ToolLicence, "OnDoubleClick")
                  File.WriteAllText(Data & "\test-domain.txt", "DOMAIN-SID")
                  ' The fingerprint is read after the file is written, so it matches what the
                  ' second double-click sees and what the clipboard must hold.
                  Dim otisk = HW_info.GetDomainFingerprint()
                  Udalost(f.ToolLicence, "OnDoubleClick")
                  Assert.Equal({Lang.LNG("msg_52"), otisk & " " & Lang.LNG("msg_51")}, Texty)
                  Assert.Equal(otisk, Clipboard.GetText())
              End Sub)
    End Sub

    <Fact>
    Public Sub Soubor_domeny_chybejici_nebo_nepodepsany_se_neprijme()
        Spust(Sub()
                  Assert.Null(DomainModul.LoadLicenceFile())
                  ' The file has a payload but the signature "AAAA", and it must still be rejected
                  ' just like a missing file.
                  File.WriteAllText(Data & "\domain.lic", "{""payload"":""{\""domain_id\"":\""x\"",\""expires\"":\""2099-01-01\""}"",""signature"":""AAAA""}")
                  Assert.Null(DomainModul.LoadLicenceFile())
              End Sub)
    End Sub

    <Fact>
    Public Sub Bez_souboru_domeny_se_domenova_licence_nahradi_a_loginy_smazou()
        Spust(Sub()
                  ' A Domain licence with domain_licence True and one saved login are stored
                  ' before the window opens; with no domain.lic, opening must reset ko to None,
                  ' delete the logins and leave DGV empty.
                  DejLicenci(Licence.LicenceList.Domain)
                  Hlavni.MyLicence.domain_licence = True
                  Hlavni.SaveLicenceList()
                  Hlavni.SaveLoginList(New List(Of LoginList) From {New LoginList With {.Login = "a", .Tag = "t"}})
                  Dim f = Otevri()
                  ' NotEqual(True, …) accepts any value except True rather than requiring exactly
                  ' False.
                  Assert.NotEqual(True, Hlavni.MyLicence.domain_licence)
                  Assert.Equal(Licence.LicenceList.None, Hlavni.MyLicence.ko)
                  Assert.Empty(Hlavni.LoadLoginList())
                  Assert.Equal(0, f.DGV.Rows.Count)
              End Sub)
    End Sub

    <Fact>
    Public Sub Kontrola_verze_nabidne_jen_novejsi()
        Using server As New Responder()
            For Each pripad In {("1.0.11", True), ("1.0.10", False), ("1.0.9", False), ("neni verze", False)}
                server.Odpovedi("version.txt") = (200, pripad.Item1)
                Dim nabidnuto As String = Nothing
                Hlavni.CheckForUpdatesAsync("1.0.10.0", Sub(v) nabidnuto = v).Wait()
                Assert.Equal(If(pripad.Item2, pripad.Item1, Nothing), nabidnuto)
            Next
            ' With no responses configured the check must still finish and offer nothing.
            server.Odpovedi.Clear()
            Dim nic As String = Nothing
            Hlavni.CheckForUpdatesAsync("1.0.10.0", Sub(v) nic = v).Wait()
            Assert.Null(nic)
        End Using
    End Sub

    <Fact>
    Public Sub Pri_startu_odmitnuty_stav_PC_necha_licenci_a_nacte_cenik_i_novou_verzi()
        Spust(Sub()
                  Using server As New Responder()
                      ' The PC status request is refused with 403, yet the licence must stay Basic
                      ' while the prices and the newer version are still loaded.
                      server.Odpovedi("get_pc_status") = (403, "{""error"":""refused""}")
                      server.Odpovedi("get_prices") = (200, "[{""id"":1,""note"":""Free"",""price"":0},{""id"":2,""note"":""Basic"",""price"":99}]")
                      server.Odpovedi("version.txt") = (200, "1.0.11")
                      DejLicenci(Licence.LicenceList.Basic)
                      Dim f = Otevri()
                      ' Both conditions are awaited together so the assertions below see the
                      ' version message and the price list at the same time.
                      Cekej(Function() Texty.Count > 0 AndAlso Hlavni.MyLicence.LicencePrice IsNot Nothing)
                      Assert.Equal(String.Format(Lang.LNG("msg_37"), "1.0.11"), Texty(0))
                      Assert.Equal(Licence.LicenceList.Basic, Hlavni.MyLicence.ko)
                      ' Id 2 in the served list costs 99, read back through GetPriceById.
                      Assert.Equal(99D, LicenceModul.GetPriceById(Hlavni.MyLicence.LicencePrice, 2))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub Stav_PC_null_retired_znamena_vyrazeny()
        Using server As New Responder()
            ' A JSON null for retired must map to True; false and a missing field must both map to
            ' False.
            server.Odpovedi("get_pc_status") = (200, "{""retired"":null}")
            Assert.True(DTB.GetPcStatus("pc").Result)
            server.Odpovedi("get_pc_status") = (200, "{""retired"":false}")
            Assert.False(DTB.GetPcStatus("pc").Result)
            server.Odpovedi("get_pc_status") = (200, "{}")
            Assert.False(DTB.GetPcStatus("pc").Result)
        End Using
    End Sub

    <Fact>
    Public Sub Horni_lista_okna_neukonci_program()
        Spust(Sub()
                  Dim f = Otevri()
                  Dim stisk As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
                  ' The same left-button press at (5, 5) is raised on the top bar of the main
                  ' window and of two newly built forms, and the main window must still be visible
                  ' afterwards.
                  Udalost(f.pn_Top, "OnMouseDown", stisk)
                  Udalost(New frmFaktura().pn_Top, "OnMouseDown", stisk)
                  Udalost(New frmPlatba().pn_Top, "OnMouseDown", stisk)
                  Assert.True(f.Visible)
              End Sub)
    End Sub
End Class
