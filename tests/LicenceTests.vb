''' <summary>Tab 3 and Tab 5: licence info, buying and activating, reloading, this licence's PCs.</summary>
<Collection("UI")>
Public Class LicenceTests

    ''' <summary>
    ''' Opens a tab by clicking the t_nadpis control of the MyTabSelect kept in the form field of
    ''' that name, which Pole reads by reflection. It returns the same form, so the call can wrap
    ''' Otevri.
    ''' </summary>
    Private Function Zalozka(f As frmHlavni, nazev As String) As frmHlavni
        Klik(Pole(Of MyTabSelect)(f, nazev).t_nadpis)
        Return f
    End Function

    <Fact>
    Public Sub Info_o_licenci_cenik_a_strankovani_boxu()
        Spust(Sub()
                  DejLicenci(Licence.LicenceList.Basic)
                  Dim f = Zalozka(Otevri(), "TabPage3")
                  Klik(f.btLicenceInfo)
                  Assert.Contains(String.Format(Lang.LNG("info_1"), "novak@example.cz"), Texty(0))
                  Assert.Contains(String.Format(Lang.LNG("info_2"), "Basic"), Texty(0))
                  ' Until LicencePrice is filled in below, the price button is expected to show
                  ' only msg_40.
                  Klik(f.btLicencePrice)
                  Assert.Equal(Lang.LNG("msg_40"), Texty(1))
                  ' Each price is its index times 100. Basic at index 1 costs 100 and Domain at
                  ' index 4 costs 400, which are the two figures checked next.
                  Hlavni.MyLicence.LicencePrice = {"Free", "Basic", "Flex", "Business", "Domain", "Individual"}.Select(Function(n, i) New PriceList With {.id = i + 1, .nazev = n, .price = i * 100}).ToList()
                  Klik(f.btLicencePrice)
                  Assert.Contains("Basic: 100 CZK", Texty(2))
                  Assert.Contains("Domain: 400 CZK", Texty(2))
                  ' Button1 pages forward and Button2 pages back. One step forward shows boxes 3
                  ' and 4, a second step shows box 5, and two steps back return to boxes 1 and 2.
                  Klik(f.Button1)
                  Assert.True(f.licence_box_3.Visible AndAlso f.licence_box_4.Visible AndAlso Not f.licence_box_1.Visible)
                  Klik(f.Button1)
                  Assert.True(f.licence_box_5.Visible AndAlso Not f.licence_box_3.Visible)
                  Klik(f.Button2) : Klik(f.Button2)
                  Assert.True(f.licence_box_1.Visible AndAlso f.licence_box_2.Visible AndAlso Not f.licence_box_5.Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub Nakup_Basic_kod_fakturace_a_platba_s_QR()
        Spust(Sub()
                  ' Responder listens on a random port from 20000 to 40000 and points
                  ' WINTAGENTER_SERVER at it. A path with no canned answer gets 404.
                  Using server As New Responder()
                      server.Odpovedi("email_verify_send") = (200, "{""status"":""sent""}")
                      server.Odpovedi("create_order_universal") = (200, "{""status"":""ok"",""vs"":""2026000001"",""price"":99}")
                      server.Odpovedi("update_billing") = (200, "{""status"":""ok""}")
                      Dim f = Zalozka(Otevri(), "TabPage3")
                      f.email_2.Text = "novak@example.cz"
                      Klik(f.sendcode_2)
                      ' Sending the code finishes asynchronously. Cekej pumps messages for up to 8
                      ' s until the e-mail box is locked and the activate button is enabled;
                      ' otherwise it fails and reports the dialog texts seen so far.
                      Cekej(Function() f.aktivovat_2.Enabled AndAlso Not f.email_2.Enabled)
                      Dim faktura As String = "", platba As String = ""
                      ' The Pomoc timer hands each visible form other than the main window to
                      ' NaFormular once. It posts the call, so the timer keeps answering the
                      ' message boxes these clicks open. The billing form's regButton is clicked
                      ' once before its fields are filled and once after.
                      NaFormular = Sub(okno)
                                       If TypeOf okno Is frmFaktura Then
                                           Dim fk = CType(okno, frmFaktura)
                                           faktura = fk.txt_Email.Text & " " & fk.lbPrice.Text
                                           Klik(fk.regButton)
                                           fk.billing_name.Text = "Jan Novák" : fk.billing_street.Text = "Dlouhá 1"
                                           fk.billing_city.Text = "Praha" : fk.billing_zip.Text = "11000"
                                           Klik(fk.regButton)
                                       ElseIf TypeOf okno Is frmPlatba Then
                                           Dim pl = CType(okno, frmPlatba)
                                           ' QR is appended only when the QR picture box has an
                                           ' image, and the EndsWith check relies on this.
                                           platba = pl.RtInfo.Text & If(pl.PB_QR_1.BackgroundImage IsNot Nothing, "QR", "")
                                           pl.Close()
                                       End If
                                   End Sub
                      ' The Responder answers by path alone, so this code is checked against
                      ' nothing.
                      f.code_2.Text = "123456"
                      Klik(f.aktivovat_2)
                      ' the billing form closes with the payment form, and the main window works again
                      Cekej(Function() platba <> "" AndAlso f.Visible AndAlso f.Enabled AndAlso Not Application.OpenForms.OfType(Of frmFaktura).Any())
                      ' This reads the billing form's e-mail box and price label as the form
                      ' opened, with msg_36 filled with Basic and 0.
                      Assert.Equal("novak@example.cz " & String.Format(Lang.LNG("msg_36"), "Basic", 0), faktura)
                      Assert.Equal({Lang.LNG("msg_33")}, Texty)
                      Assert.Contains("2026000001", platba)
                      Assert.Contains("99CZK", platba)
                      Assert.EndsWith("QR", platba)
                      ' Each Dotazy entry is the path and the request body joined by a space, so
                      ' the last request must carry the billing name in its JSON.
                      Assert.Contains("""billing_name"":""Jan Novák""", server.Dotazy.Last())
                      Assert.Equal("novak@example.cz", Hlavni.LoadLicence().email)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub Free_licence_odmitnuta_serverem_zustane_None_a_spatna_adresa_se_odmitne()
        Spust(Sub()
                  Using server As New Responder()
                      server.Odpovedi("email_verify_send") = (200, "{""status"":""sent""}")
                      server.Odpovedi("create_order_universal") = (200, "{""status"":""free_licence_created""}")
                      server.Odpovedi("activate_pc") = (403, "{""error"":""refused""}")
                      Dim f = Zalozka(Otevri(), "TabPage3")
                      ' The malformed address is expected to give msg_16 and nothing else.
                      f.email_1.Text = "bad address"
                      Klik(f.sendcode_1)
                      Assert.Equal({Lang.LNG("msg_16")}, Texty)
                      f.email_1.Text = "novak@example.cz"
                      Klik(f.sendcode_1)
                      Cekej(Function() f.aktivovat_1.Enabled)
                      f.code_1.Text = "123456"
                      Klik(f.aktivovat_1)
                      ' Cekej waits until the activate_pc request reaches the Responder. Pockej
                      ' then pumps messages for 300 ms more, so the program can handle the 403
                      ' before the licence is checked in memory and on disk.
                      Cekej(Function() server.Dotazy.Any(Function(d) d.StartsWith("activate_pc")))
                      Pockej(300)
                      Assert.Equal(Licence.LicenceList.None, Hlavni.MyLicence.ko)
                      Assert.Equal(Licence.LicenceList.None, Hlavni.LoadLicence().ko)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub Obnoveni_licence_kodem_i_podle_PC_odmitnute()
        Spust(Sub()
                  Using server As New Responder()
                      ' Only activate_pc is answered. The code request from the e-mail form gets
                      ' the Responder's 404, which is expected to show msg_28; LicenceLoad_2 then
                      ' gives msg_23.
                      server.Odpovedi("activate_pc") = (403, "{""error"":""refused""}")
                      Dim f = Zalozka(Otevri(), "TabPage3")
                      Dim krok = 0
                      NaFormular = Sub(okno)
                                       ' The cast makes no type check, because frmEmail is
                                       ' expected to be the only form the reload button opens.
                                       Dim fe = CType(okno, frmEmail)
                                       fe.Login_email.Text = "novak@example.cz"
                                       Klik(fe.sendcode)
                                       Cekej(Function() Texty.Count = 1)
                                       Klik(fe.LicenceLoad_2)
                                       krok = 1
                                   End Sub
                      Klik(f.btLicenceReload)
                      ' krok must already be 1 when the reload click returns, so the e-mail form's
                      ' handler has run by then.
                      Assert.Equal(1, krok)
                      Assert.Equal({Lang.LNG("msg_28"), Lang.LNG("msg_23")}, Texty)
                      Assert.Equal(Licence.LicenceList.None, Hlavni.MyLicence.ko)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub Sprava_PC_kod_prihlaseni_seznam_a_vyrazeni()
        Spust(Sub()
                  Using server As New Responder()
                      DejLicenci(Licence.LicenceList.Basic)
                      Dim f = Zalozka(Otevri(), "TabPage5")
                      f.Login_email.Text = "novak@example.cz"
                      ' No create_pc_token answer is set yet, so this first request gets 404 and
                      ' is expected to end in msg_28.
                      Klik(f.sendcode_5)
                      Cekej(Function() Texty.Count = 1)
                      Assert.Equal(Lang.LNG("msg_28"), Texty(0))
                      server.Odpovedi("create_pc_token") = (200, "{""success"":true}")
                      Klik(f.sendcode_5)
                      Cekej(Function() Not f.Login_email.Enabled AndAlso f.Login_login.Enabled)
                      ' The list holds this PC's own id and a second PC. The delete click below
                      ' targets row 1, which is the second PC.
                      server.Odpovedi("get_pc_list_by_token") = (200, "{""pcs"":[{""id_pc"":""" & Hlavni.MyLicence.id_computer & """,""created_at"":""2026-01-02T10:00:00"",""retired"":false},{""id_pc"":""jiny-pocitac"",""created_at"":""2026-02-03T10:00:00"",""retired"":false}]}")
                      server.Odpovedi("retire_pc_by_token") = (200, "{""status"":""ok""}")
                      f.Login_kode.Text = "654321"
                      Klik(f.Login_login)
                      Cekej(Function() f.DGVpc.Rows.Count = 2)
                      ' This Yes answers the confirmation box the delete is expected to raise.
                      Odpovedi.Enqueue(MsgBoxResult.Yes)
                      Udalost(f.DGVpc, "OnCellContentClick", New DataGridViewCellEventArgs(f.DGVpc.Columns("ColDelete").Index, 1))
                      Cekej(Function() Texty.Count = 3)
                      Assert.Equal({"msg_28", "msg_25", "msg_26"}.Select(Function(k) Lang.LNG(k)), Texty)
                      ' After the retire, only this PC's entry should remain in MyPcs, and the
                      ' last request must name the retired PC.
                      Assert.Equal({Hlavni.MyLicence.id_computer}, Hlavni.MyPcs.Select(Function(p) p.id_pc))
                      Assert.Contains("""id_pc"":""jiny-pocitac""", server.Dotazy.Last())
                      Assert.Equal(Licence.LicenceList.Basic, Hlavni.MyLicence.ko)
                  End Using
              End Sub)
    End Sub

    ''' <summary>
    ''' This test runs without Spust, on the xUnit thread, and blocks on Result. An unreadable
    ''' created_at should give Nothing, and an empty pcs array an empty list. This success body
    ''' should give False. A licence without id_product should give an error and no licence, and
    ''' id_product 3 should give Flex.
    ''' </summary>
    <Fact>
    Public Sub DTB_vetve_ze_svych_komentaru()
        Using server As New Responder()
            server.Odpovedi("get_pc_list_by_token") = (200, "{""pcs"":[{""id_pc"":""a"",""created_at"":""neni datum"",""retired"":false}]}")
            Assert.Null(DTB.GetPcListByToken("t", "e").Result)
            server.Odpovedi("get_pc_list_by_token") = (200, "{""pcs"":[]}")
            Assert.Empty(DTB.GetPcListByToken("t", "e").Result)
            server.Odpovedi("create_pc_token") = (200, "{""success"": true}")
            Assert.False(DTB.SendPcTokenEmail("e", "pc").Result)
            server.Odpovedi("activate_pc") = (200, "{""status"":""ok"",""licence"":{""email"":""e""}}")
            Dim r = DTB.ActivatePC("e", "pc").Result
            Assert.Equal("error", r.status)
            Assert.Null(r.licence)
            server.Odpovedi("activate_pc") = (200, "{""status"":""ok"",""licence"":{""email"":""e"",""id_product"":3}}")
            Assert.Equal(Licence.LicenceList.Flex, DTB.ActivatePC("e", "pc").Result.licence.ko)
        End Using
    End Sub
End Class
