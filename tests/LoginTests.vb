''' <summary>Tab 1 and Tab 2: the saved logins, and the rules under them.</summary>
<Collection("UI")>
Public Class LoginTests

    ''' <summary>
    ''' Fills the name, password, tag and note boxes of the main window in one call.
    ''' </summary>
    Private Sub Vypln(f As frmHlavni, jmeno As String, heslo As String, tag As String, popis As String)
        f.txtJmeno.Text = jmeno : f.txtHeslo.Text = heslo : f.txtTag.Text = tag : f.txtPopis.Text = popis
    End Sub

    <Fact>
    Public Sub Ulozeni_prihlaseni_sifruje_data_dat_a_plni_mrizku()
        Spust(Sub()
                  DejLicenci(Licence.LicenceList.Basic)
                  Dim f = Otevri()
                  ' The tag has 16 characters, and the saved record is expected to keep only the
                  ' first 14.
                  Vypln(f, "novak", "heslo1", "0123456789ABCDEF", "karta")
                  Klik(f.BT_SaveLogin)
                  Assert.Equal({Lang.LNG("msg_14")}, Texty)
                  Assert.Equal("0123456789ABCD", Hlavni.MyLogins.Single().Tag)
                  ' After saving, the note box is expected to be refilled with nov_2 and the tag
                  ' box emptied.
                  Assert.Equal("nov_2", f.txtPopis.Text)
                  Assert.Equal("", f.txtTag.Text)
                  Assert.Equal(1, f.DGV.Rows.Count)
                  ' The login file on disk must not hold the password in plain text, yet
                  ' LoadLoginList must still give it back.
                  Assert.DoesNotContain("heslo1", File.ReadAllText(Hlavni.CestaLogin))
                  Assert.Equal("heslo1", Hlavni.LoadLoginList().Single().Pass)
              End Sub)
    End Sub

    <Fact>
    Public Sub KontrolaUdaju_odmita_a_Free_dovoli_jeden_zaznam()
        Spust(Sub()
                  ' This sets a limit of 1 for logins and tags, with a record for svoboda already
                  ' saved.
                  DejLicenci(Licence.LicenceList.Basic, 1)
                  Hlavni.MyLogins = New List(Of LoginList) From {New LoginList With {.Login = "svoboda", .Pass = "x", .Tag = "tag1", .TagNote = "a"}}
                  Hlavni.SaveLoginList(Hlavni.MyLogins)
                  Dim f = Otevri()
                  Vypln(f, "novak", "heslo", "", "karta")
                  Klik(f.BT_SaveLogin)
                  Vypln(f, "novak", "heslo", "TAG1", "karta")
                  Klik(f.BT_SaveLogin)
                  Hlavni.MyLicence.enabled = False
                  Vypln(f, "novak", "heslo", "tag2", "karta")
                  Klik(f.BT_SaveLogin)
                  Hlavni.MyLicence.enabled = True
                  Vypln(f, "", "heslo", "tag2", "karta")
                  Klik(f.BT_SaveLogin)
                  Vypln(f, "novak", "heslo", "tag2", "karta")
                  Klik(f.BT_SaveLogin)
                  ' Each click gives one message, in this order: empty tag, a tag equal to tag1
                  ' except for case, disabled licence, empty name, and then valid fields that meet
                  ' the limits of 1. None of these clicks adds a record, and every box ends up
                  ' empty.
                  Assert.Equal({"msg_02", "msg_10", "msg_04", "msg_01", "msg_11"}.Select(Function(k) Lang.LNG(k)), Texty)
                  Assert.Equal("", f.txtJmeno.Text & f.txtHeslo.Text & f.txtTag.Text & f.txtPopis.Text)
                  Assert.Single(Hlavni.MyLogins)

                  Texty.Clear()
                  Hlavni.MyLogins.Clear()
                  ' With Free and EndFree False, the first save raises msg_12, which is answered
                  ' Yes, and then msg_14. The second save gives msg_09 and adds no second record.
                  Hlavni.MyLicence.ko = Licence.LicenceList.Free
                  Hlavni.MyLicence.EndFree = False
                  Odpovedi.Enqueue(MsgBoxResult.Yes)
                  Vypln(f, "novak", "heslo", "tag2", "karta")
                  Klik(f.BT_SaveLogin)
                  Klik(f.BT_SaveLogin)
                  Assert.Equal({"msg_12", "msg_14", "msg_09"}.Select(Function(k) Lang.LNG(k)), Texty)
                  Assert.Single(Hlavni.MyLogins)
              End Sub)
    End Sub

    <Fact>
    Public Sub Prihlaseny_vyplni_jmeno_uzivatele()
        Spust(Sub()
                  Dim f = Otevri()
                  ' The login button is expected to fill the name box with the operating system's
                  ' current user name.
                  Klik(f.btLogin)
                  Assert.Equal(Environment.UserName, f.txtJmeno.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub Zmena_hesla_mení_vsechny_zaznamy_loginu()
        Spust(Sub()
                  DejLicenci(Licence.LicenceList.Basic)
                  Hlavni.SaveLoginList(New List(Of LoginList) From {
                      New LoginList With {.Login = "novak", .Pass = "a", .Tag = "t1", .TagNote = "1"},
                      New LoginList With {.Login = "Novak", .Pass = "b", .Tag = "t2", .TagNote = "2"},
                      New LoginList With {.Login = "svoboda", .Pass = "c", .Tag = "t3", .TagNote = "3"}})
                  Dim f = Otevri()
                  ' An empty name gives msg_53 and an unknown name gives msg_54. NOVAK matches
                  ' novak and Novak whatever the case, so msg_55 reports 2, and svoboda keeps c.
                  f.txtJmeno.Text = "" : Klik(f.BTchangePass)
                  f.txtJmeno.Text = "dvorak" : Klik(f.BTchangePass)
                  f.txtJmeno.Text = "NOVAK" : f.txtHeslo.Text = "nove" : Klik(f.BTchangePass)
                  Assert.Equal({Lang.LNG("msg_53"), Lang.LNG("msg_54"), String.Format(Lang.LNG("msg_55"), 2)}, Texty)
                  Assert.Equal({"nove", "nove", "c"}, Hlavni.LoadLoginList().Select(Function(x) x.Pass))
              End Sub)
    End Sub

    <Fact>
    Public Sub Krizek_smaze_zaznam_a_dvojklik_ho_zkopiruje_do_formulare()
        Spust(Sub()
                  DejLicenci(Licence.LicenceList.Basic)
                  Hlavni.SaveLoginList(New List(Of LoginList) From {
                      New LoginList With {.Login = "novak", .Pass = "a", .Tag = "t1", .TagNote = "prvni"},
                      New LoginList With {.Login = "svoboda", .Pass = "b", .Tag = "t2", .TagNote = "druhy"}})
                  Dim f = Otevri()
                  Odpovedi.Enqueue(MsgBoxResult.Yes)
                  ' the last row, standing as the grid's current row
                  f.DGV.CurrentCell = f.DGV.Rows(1).Cells("Login")
                  ' The delete, answered Yes, names the note druhy in msg_27. Afterwards only
                  ' novak is left, both on disk and in the grid.
                  Udalost(f.DGV, "OnCellContentClick", New DataGridViewCellEventArgs(f.DGV.Columns("ColDelete").Index, 1))
                  Assert.Equal({String.Format(Lang.LNG("msg_27"), "druhy")}, Texty)
                  Assert.Equal({"novak"}, Hlavni.LoadLoginList().Select(Function(x) x.Login))
                  Assert.Equal(1, f.DGV.Rows.Count)
                  ' Double-clicking the remaining row copies it into the form, with the note
                  ' expected as prvni_1, and shows Panel2.
                  Udalost(f.DGV, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
                  Assert.Equal("novak a prvni_1", $"{f.txtJmeno.Text} {f.txtHeslo.Text} {f.txtPopis.Text}")
                  Assert.True(f.Panel2.Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub LicencePovolujeLogin_vetve()
        ' This test runs without Spust. A, A and B make two distinct logins and three tags. A new
        ' login C exceeds max_login 2. The login a matches A whatever the case, so it passes the
        ' login limit but exceeds max_tag 3 until that limit becomes 4.
        Hlavni.MyLicence = New Licence With {.ko = Licence.LicenceList.Basic, .enabled = True, .max_login = 2, .max_tag = 3}
        Hlavni.MyLogins = New List(Of LoginList) From {
            New LoginList With {.Login = "A", .Tag = "t1"}, New LoginList With {.Login = "A", .Tag = "t2"}, New LoginList With {.Login = "B", .Tag = "t3"}}
        Assert.False(Hlavni.LicencePovolujeLogin("C"))       ' login limit
        Assert.False(Hlavni.LicencePovolujeLogin("a"))       ' tag limit
        Hlavni.MyLicence.max_tag = 4
        Assert.True(Hlavni.LicencePovolujeLogin("a"))
        ' A disabled paid licence refuses, but Free is expected to allow the record even while
        ' disabled.
        Hlavni.MyLicence.enabled = False
        Assert.False(Hlavni.LicencePovolujeLogin("a"))
        Hlavni.MyLicence.ko = Licence.LicenceList.Free
        Assert.True(Hlavni.LicencePovolujeLogin("a"))
        ' A domain licence allows a new login even though both limits are 0. TagJeVolny ignores
        ' case, so T2 is taken by t2.
        Hlavni.MyLicence = New Licence With {.domain_licence = True, .max_login = 0, .max_tag = 0}
        Assert.True(Hlavni.LicencePovolujeLogin("C"))
        Assert.False(Hlavni.TagJeVolny("T2"))
        Assert.True(Hlavni.TagJeVolny("t4"))
    End Sub

    <Fact>
    Public Sub LoadLicence_odmita_cizi_prazdny_a_necitelny_soubor()
        Spust(Sub()
                  Dim key = Data & "\usk.key"
                  ' There are three bad key files: one saved for another PC id, an empty one, and
                  ' one that is not Base64. Each must load as None and delete the login file saved
                  ' just before it. msg_03 is expected only once across all three.
                  For Each obsah In {"cizi", "", "not base64 !"}
                      Hlavni.SaveLoginList(New List(Of LoginList) From {New LoginList With {.Login = "a", .Tag = "t"}})
                      If obsah = "cizi" Then
                          DejLicenci(Licence.LicenceList.Basic)
                          Hlavni.MyLicence.id_computer = "another pc"
                          Hlavni.SaveLicenceList()
                      Else
                          File.WriteAllText(key, obsah)
                      End If
                      Dim lic = Hlavni.LoadLicence()
                      Assert.Equal(Licence.LicenceList.None, lic.ko)
                      Assert.False(File.Exists(Hlavni.CestaLogin), obsah)
                  Next
                  Assert.Equal({Lang.LNG("msg_03")}, Texty)
              End Sub)
    End Sub

    <Fact>
    Public Sub Seznam_loginu_projde_ulozenim_a_necitelny_da_prazdny()
        Spust(Sub()
                  ' A record must pass through saving and loading with every field intact, Created
                  ' included. A garbage login file must then load as an empty list instead of
                  ' throwing.
                  Dim seznam = New List(Of LoginList) From {New LoginList With {.Login = "a", .Pass = "p", .Tag = "t", .TagNote = "n", .Created = New Date(2026, 1, 2)}}
                  Assert.True(Hlavni.SaveLoginList(seznam))
                  Dim zpet = Hlavni.LoadLoginList().Single()
                  Assert.Equal("a p t n 2026-01-02", $"{zpet.Login} {zpet.Pass} {zpet.Tag} {zpet.TagNote} {zpet.Created:yyyy-MM-dd}")
                  File.WriteAllText(Hlavni.CestaLogin, "garbage")
                  Assert.Empty(Hlavni.LoadLoginList())
              End Sub)
    End Sub
End Class
