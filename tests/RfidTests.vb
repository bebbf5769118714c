Imports Microsoft.Win32

''' <summary>Tab 2 "Načíst tag" and Tab 4: the readers found in the registry as Windows lists them.</summary>
<Collection("UI")>
Public Class RfidTests
    ''' <summary>
    ''' Every key Zapoj writes sits beneath this path, so the single DeleteSubKeyTree in Odpoj
    ''' removes all of them at once.
    ''' </summary>
    Private Const Enum_ As String = "SYSTEM\CurrentControlSet\Enum"

    ''' <summary>
    ''' Zapoj writes FriendlyName, a fixed ParentIdPrefix and a PortName under "Device Parameters"
    ''' for one device path; the first test expects the reader's SerialNumber to be that
    ''' ParentIdPrefix value.
    ''' </summary>
    Private Sub Zapoj(zarizeni As String, port As String, nazev As String)
        Using k = Registry.LocalMachine.CreateSubKey(Enum_ & "\" & zarizeni)
            k.SetValue("FriendlyName", nazev)
            k.SetValue("ParentIdPrefix", "6&1A2B3C")
            k.CreateSubKey("Device Parameters").SetValue("PortName", port)
        End Using
    End Sub

    Private Sub Odpoj()
        ' Passing False means no exception when the tree is absent, so Odpoj can run in Finally
        ' even if nothing was written.
        Registry.LocalMachine.DeleteSubKeyTree(Enum_, False)
    End Sub

    <Fact>
    Public Sub Registr_najde_znamou_ctecku_s_portem_a_vynecha_ostatni()
        Try
            Zapoj("FTDIBUS\VID_0403+PID_6001+A5XK3RJT\0000", "/dev/ttyS0", "USB Serial Port (COM3)")
            Zapoj("USB\VID_1234&PID_5678\5&2C1D", "/dev/ttyS0", "Jiné zařízení")
            Zapoj("USB\VID_067B&PID_2303\5&3E4F", "/dev/ttyS7", "Prolific bez portu")
            ' Single() fails if DetectReaders returns zero or several readers, so the unknown
            ' VID/PID device and the Prolific entry must both be left out even though each has a
            ' PortName.
            Dim r = RFID.DetectReaders().Single()
            ' The expected Typ "FTDI" is none of the values Zapoj writes, and SerialNumber must
            ' equal the ParentIdPrefix "6&1A2B3C".
            Assert.Equal("/dev/ttyS0 FTDI USB Serial Port (COM3) 6&1A2B3C", $"{r.Port} {r.Typ} {r.FriendlyName} {r.SerialNumber}")
        Finally
            Odpoj()
        End Try
    End Sub

    <Fact>
    Public Sub Ctecky_v_Tab4_seznam_nastroje_a_stranky()
        Spust(Sub()
                  Dim f = Otevri()
                  Klik(Pole(Of MyTabSelect)(f, "TabPage4").t_nadpis)
                  ' This first click happens before any device key exists, which is why the
                  ' expected texts start with "Nenalezeny žádné".
                  Klik(f.bt_rfid)
                  Zapoj("USB\VID_09D8&PID_0420\5&1", "/dev/ttyS0", "TWN4 RFID")
                  Try
                      ' With the TWN4 key present the second click must give "TWN4 RFID Elatec"
                      ' plus CRLF; Finally removes the key even if the click throws.
                      Klik(f.bt_rfid)
                  Finally
                      Odpoj()
                  End Try
                  Klik(f.rfid_bt_1)
                  Klik(f.rfid_bt_2)
                  Assert.Equal({"Nenalezeny žádné", "TWN4 RFID Elatec" & vbCrLf, Lang.LNG("msg_38"), Lang.LNG("msg_38")}, Texty)
                  ' Button4 must show rfid_3 and rfid_4 and hide rfid_1, and Button3 must undo
                  ' that.
                  Klik(f.Button4)
                  Assert.True(f.rfid_3.Visible AndAlso f.rfid_4.Visible AndAlso Not f.rfid_1.Visible)
                  Klik(f.Button3)
                  Assert.True(f.rfid_1.Visible AndAlso Not f.rfid_3.Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub Nacist_tag_otevre_port_a_po_10_s_ho_zavre()
        Spust(Sub()
                  DejLicenci(Licence.LicenceList.Basic)
                  Dim f = Otevri()
                  Klik(Pole(Of MyTabSelect)(f, "TabPage2").t_nadpis)
                  Klik(f.btRfid)
                  Assert.Equal({Lang.LNG("msg_06")}, Texty)
                  Zapoj("USB\VID_04D8&PID_000A\5&9", "/dev/ttyS0", "Microchip")
                  Try
                      ' With the Microchip key present the click must leave ReaderReady visible
                      ' and the SP port open, even though the keys are deleted right after.
                      Klik(f.btRfid)
                  Finally
                      Odpoj()
                  End Try
                  Assert.True(f.ReaderReady.Visible)
                  Assert.True(Pole(Of IO.Ports.SerialPort)(f, "SP").IsOpen)
                  ' Cekej gets a limit of 12000, above the 10 s in the test name; afterwards SP
                  ' must be closed and the earlier msg_06 must still be the only text.
                  Cekej(Function() Not f.ReaderReady.Visible, 12000)
                  Assert.False(Pole(Of IO.Ports.SerialPort)(f, "SP").IsOpen)
                  Assert.Single(Texty)
              End Sub)
    End Sub
End Class
