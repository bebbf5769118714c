' Sets up the main form. It builds five tab selectors tied to five panels and lets the top panel
' drag the borderless window. At load it works out which licence applies before filling the grids.
' A domain licence file is read first: if its domain id matches this machine's domain fingerprint,
' a fresh licence is marked as a domain licence, keeping the app-lock password from the stored
' licence; otherwise the stored licence is used. A background task then checks the computer's
' status and fetches prices. After the form is shown, a lock password of six or more characters
' gates use behind up to three unlock attempts.
Imports System.IO
Imports System.IO.Ports

Partial Public Class frmHlavni
    Inherits System.Windows.Forms.Form

#Region "promenne"
    Dim SP As New SerialPort
    Dim lastValue As String = ""
    Dim lastReadTime As DateTime = DateTime.MinValue
    Dim ReadCooldownMs As Integer = 5000
    Private Event DataReceived As DataReceivedEventHandler
    ''' <summary>
    ''' Created disabled with a 10000 ms interval, so it fires only after something enables it.
    ''' </summary>
    Private WithEvents RfidTimeout As New Timer With {
    .Interval = 10000, ' např. 10 sekund
    .Enabled = False
}
    ''' <summary>
    ''' Tabs are laid out at x = 172 + 125 × slot. The slots make the on-screen order TabPage1, 2,
    ''' 5, 4, 3. For example, TabPage5 sits at 125 × 2 + 172 = 422.
    ''' </summary>
    Dim szTab As New Size(125, 32)
    ''' <summary>
    ''' Read from the active layout during field initialisation, before the constructor body runs;
    ''' every tab sits one tab height below this value.
    ''' </summary>
    Dim topTab As Integer = MyGraphics.MyActiveLayout.TopTab
    Dim TabPage1 As New MyTabSelect With {
        .Location = New Point(szTab.Width * 0 + 172, topTab + szTab.Height),
        .IsActive = True,
        .nadpis = Lang.LNG("TabPage1"),
        .Name = "TabPage1",
        .Size = szTab
    }
    Dim TabPage2 As New MyTabSelect With {
        .Location = New Point(szTab.Width * 1 + 172, topTab + szTab.Height),
        .IsActive = False,
        .nadpis = Lang.LNG("TabPage2"),
        .Name = "TabPage2",
        .Size = szTab
    }

    Public TabPage3 As New MyTabSelect With {
        .Location = New Point(szTab.Width * 4 + 172, topTab + szTab.Height),
        .IsActive = False,
        .nadpis = Lang.LNG("TabPage3"),
        .Name = "TabPage3",
        .Size = szTab
    }

    Public TabPage4 As New MyTabSelect With {
        .Location = New Point(szTab.Width * 3 + 172, topTab + szTab.Height),
        .IsActive = False,
        .nadpis = Lang.LNG("TabPage4"),
        .Name = "TabPage4",
        .Size = szTab
    }

    Public TabPage5 As New MyTabSelect With {
        .Location = New Point(szTab.Width * 2 + 172, topTab + szTab.Height),
        .IsActive = False,
        .nadpis = Lang.LNG("TabPage5"),
        .Name = "TabPage5",
        .Size = szTab
    }

    Private Const WM_NCLBUTTONDOWN As Integer = &HA1

    Private PageLicence As Integer = 1
    Private pocitadlo As Integer = 0
    Private PageRFID As Integer = 1
#End Region

    Private Sub pn_top_MouseDown(sender As Object, e As MouseEventArgs) Handles pn_Top.MouseDown
        If e.Button = MouseButtons.Left Then
            ReleaseCapture()
            ' Releasing the mouse capture and sending a non-client button-down with hit-test
            ' HTCAPTION makes Windows drag the borderless window as if its title bar was pressed.
            SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

    ''' <summary>
    ''' Registers the five panels in the shared tab list, binds each tab selector to its panel and
    ''' adds the selectors to the form. The loop below gives the work background to every entry of
    ''' the shared list, not only these five.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.BackgroundImage = MyGraphics.MyActiveLayout.Top_img
        Hlavni.MyTabList.Add(Panel1)
        Hlavni.MyTabList.Add(Panel2)
        Hlavni.MyTabList.Add(Panel3)
        Hlavni.MyTabList.Add(Panel4)
        Hlavni.MyTabList.Add(Panel5)


        TabPage1.Tab = Panel1
        TabPage2.Tab = Panel2
        TabPage3.Tab = Panel3
        TabPage4.Tab = Panel4
        TabPage5.Tab = Panel5

        Me.Controls.Add(TabPage1)
        Me.Controls.Add(TabPage2)
        Me.Controls.Add(TabPage3)
        Me.Controls.Add(TabPage4)
        Me.Controls.Add(TabPage5)
        EnableDoubleBuffer(Panel1)
        EnableDoubleBuffer(Panel2)
        EnableDoubleBuffer(Panel3)
        EnableDoubleBuffer(Panel4)
        EnableDoubleBuffer(Panel5)
        EnableDoubleBuffer(pn_CreateLogin)
        For Each p In Hlavni.MyTabList
            p.BackgroundImage = MyGraphics.MyActiveLayout.Work_img
        Next

        ' Both grids get the shared styling here, before Load fills them with data.
        MyGraphics.LoadDGVpublic(DGV)
        MyGraphics.LoadDGVpublic(DGVpc)

    End Sub
    ''' <summary>
    ''' Load runs before Shown, so ExpiredInfo is already decided when this checks it.
    ''' </summary>
    Private Sub frmHlavni_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If ExpiredInfo Then MyMsgBoxM.MyMsgBox(Lang.LNG("msg_43"), MsgBoxStyle.Critical, "Licence expired")
        ' A missing password, or one shorter than six characters, skips the lock entirely.
        If Not Hlavni.MyLicence.AppLockPassword Is Nothing AndAlso Hlavni.MyLicence.AppLockPassword.Length >= 6 Then
            Dim openapp As Integer = 0
            Dim enableApp As Boolean = False
            ' Cancel exits at once and OK ends the loop. Each failure counts: after the first and
            ' second failure the user sees the count (1, then 2); the third failure ends the loop
            ' and closes the application.
            While openapp < 3 AndAlso enableApp = False
                Select Case AppLocker.UnlockApp()
                    Case frmLock.myReturn.canceled
                        Application.Exit()
                        Exit Sub
                    Case frmLock.myReturn.ok
                        enableApp = True
                        Exit While
                    Case frmLock.myReturn.nok
                        openapp += 1
                        If openapp < 3 Then MyMsgBoxM.MyMsgBox(String.Format(Lang.LNG("msg_50"), openapp), MsgBoxStyle.Exclamation, "Error")
                End Select
            End While
            If enableApp = False Then
                MyMsgBoxM.MyMsgBox(Lang.LNG("msg_49"), MsgBoxStyle.Critical, "WinTagEnter")
                Application.Exit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The licence must be settled before NastavFormPodleLicence and the login list load, because
    ''' both depend on MyLicence.
    ''' </summary>
    Private Sub ME_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' --- NAČTENÍ licence z domény ---
        Panel1.Location = New Point(35, 114)
        MyGraphics.ApplyStyle(Me)
        Lang.ApplyLanguageToAllControls(Me)
        Dim domL As LicencePayload = DomainModul.LoadLicenceFile
        If Not domL Is Nothing Then
            Dim domainFingerprint = HW_info.GetDomainFingerprint()
            ' An empty expiry skips all expiry handling. The date is stored as yyyy-MM-dd, and a
            ' date before today wipes and saves the login list and sets ExpiredInfo.
            If domL.expires <> "" Then
                Dim ds As Date = Date.Parse(domL.expires)
                DomainModul.DomainLicenceExpired = Format(ds, "yyyy-MM-dd")
                txtDLE.Text = DomainModul.DomainLicenceExpired
                SaveLicenceExpiry(ds)
                If ds < Date.Today Then
                    Hlavni.MyLogins.Clear()
                    SaveLoginList(Hlavni.MyLogins)
                    ExpiredInfo = True
                End If
            End If
            If domL.domain_id = domainFingerprint Then
                ' máme licenci z domény
                MyLicence = NovaLicence()
                Dim lc = LoadLicence()
                With MyLicence
                    .domain_licence = True
                    .id_domain = domainFingerprint
                    .ko = Licence.LicenceList.Domain
                    .domain_text = domL.domain_text
                    .id_product = 5
                    .enabled = True
                    .AppLockPassword = lc.AppLockPassword

                    If String.IsNullOrWhiteSpace(.AppLockPassword) AndAlso Not String.IsNullOrWhiteSpace(domL.default_pass) Then
                        .AppLockPassword = domL.default_pass
                    End If
                End With
                SaveLicenceList()
            Else
                ' The fingerprint does not match, so the locally stored licence applies even
                ' though a domain file exists.
                MyLicence = LoadLicence()
                SaveLicenceList()
            End If
        Else
            ' doména není nastavena
            MyLicence = LoadLicence()
            SaveLicenceList()
            Login_email.Text = MyLicence.email
            ' Without a domain file, a licence that claims to be a domain licence is replaced by a
            ' new one and the saved logins are cleared.
            If MyLicence.domain_licence = True Then
                MyLicence = NovaLicence()
                SaveLicenceList()
                MyLogins.Clear()
                SaveLoginList(MyLogins)
            End If

        End If
        ' Runs off the UI thread, so .Result blocks only the worker. The empty Catch means a
        ' failure in either call leaves the licence unchanged. If(..., False) treats a missing
        ' domain_licence value as False.
        Task.Run(Sub()
                     Try ' V bloku Try je ošetřeno, že to vždycky projde a nebudou žádné chyby
                         ' When the status check returns True for a non-domain licence, the
                         ' licence is reset, the local data file is deleted and the form is
                         ' reconfigured.
                         If Not If(MyLicence.domain_licence, False) AndAlso DTB.GetPcStatus(MyLicence.id_computer).Result Then
                             MyLicence = NovaLicence()
                             File.Delete("C:\ProgramData\WinTagEnter\data.dat")
                             Hlavni.SaveLicenceList()
                             NastavFormPodleLicence()
                         End If
                         Dim lp = DTB.GetPrices().Result
                         If Not lp Is Nothing Then
                             MyLicence.LicencePrice = lp
                             SaveLicenceList()
                         End If
                     Catch
                     End Try
                 End Sub)
        ' Runs on the UI thread right away and does not wait for the background task above.
        NastavFormPodleLicence()
        MyLogins = LoadLoginList()
        NastavDGVdata()

        Dim vr As String = Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
        lb_Verze.Text = vr
        ' Domain-licensed installs never check for updates; others pass NovaVerze as the callback
        ' for a newer version.
        If Not If(MyLicence.domain_licence, False) Then
            Task.Run(Function() Hlavni.CheckForUpdatesAsync(vr, AddressOf NovaVerze))
        End If


    End Sub

    ''' <summary>
    ''' Asks the user, then opens the download address built from the version through the shell, so
    ''' the default handler opens it. A failure to start it is shown with the exception's message.
    ''' </summary>
    Private Sub NovaVerze(ver As String)
        If MyMsgBoxM.MyMsgBox(String.Format(Lang.LNG("msg_37"), ver), MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "WinTagEnter") = MsgBoxResult.Ok Then
            Dim url = "https://updates.example/downloads/WinTagEnter_" & ver & ".7z"

            Try
                Process.Start(New ProcessStartInfo With {
                    .FileName = url,
                    .UseShellExecute = True
                })
            Catch ex As Exception
                MyMsgBoxM.MyMsgBox(String.Format(Lang.LNG("msg_39"), ex.Message), MsgBoxStyle.Critical, "WinTagEnter")
            End Try
        End If
    End Sub

End Class
