' Collects the customer's billing address for one licence product and passes the order on to
' payment. Before showing the form, the caller sets id_product, kupec_email, kupec_vs and
' kupec_info. Load turns the product number into a licence, prefills the fields and shows the
' price. Submitting checks that the text boxes are filled in, awaits DTB.UpdateBilling keyed by
' kupec_vs, and on success hands the same values to frmPlatba. Whenever this form closes,
' frmHlavni is shown again.
Option Explicit On
Option Infer Off

Public Class frmFaktura
    ''' <summary>
    ''' Load casts this to Licence.LicenceList, so it must be set before the form loads; it is also
    ''' used for the price lookup and passed to frmPlatba.
    ''' </summary>
    Public id_product As Integer
    ''' <summary>
    ''' kupec_email prefills txt_Email, and kupec_vs is the key sent to UpdateBilling; both are
    ''' forwarded to frmPlatba.
    ''' </summary>
    Public kupec_email, kupec_vs As String
    ''' <summary>
    ''' Load reads its order member to prefill the billing fields, and the object is handed on
    ''' unchanged to the payment form.
    ''' </summary>
    Public kupec_info As VerifyResponse

    ''' <summary>
    ''' Replaced in Load by the cast of id_product, so its initial value is never read.
    ''' </summary>
    Private kupec_licence As New Licence.LicenceList

    'Drag Start
    Private Declare Sub ReleaseCapture Lib "user32.dll" ()
    Private Declare Function SendMessage Lib "user32.dll" (ByVal hWnd As System.IntPtr,
    ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' 161 is the Win32 non-client left-button-down message; HTCAPTION (2) makes Windows treat the
    ''' click as a click on the title bar.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = 161
    Private Const HTCAPTION As Integer = 2

    ''' <summary>
    ''' Czech order terms, with each section heading and paragraph joined by CRLF and a blank line
    ''' between sections.
    ''' </summary>
    Private Text_cz As String = "Odesláním objednávky potvrzuji, že jsem se seznámil s následujícími informacemi a souhlasím s nimi:" & vbCrLf & vbCrLf &
        "Povaha softwaru a odpovědnost" & vbCrLf &
        "Software je poskytován v aktuálním stavu ('as is') a jeho funkčnost může záviset na konfiguraci mého zařízení, operačního systému a dalších technických podmínkách. Beru na vědomí, že výrobce nenese odpovědnost za škody způsobené nesprávným použitím, nekompatibilitou nebo technickými omezeními mého zařízení. Souhlasím s tím, že software není určen pro kritické nebo bezpečnostní aplikace a jeho použití je na mé vlastní riziko." & vbCrLf & vbCrLf &
        "Licence a aktivace" & vbCrLf &
        "Licence je nepřenosná a je vázaná na e‑mail uvedený při objednávce. Tento e‑mail slouží jako můj licenční identifikátor a je nezbytný pro správu licence. Aktivace licence proběhne nejpozději do 24 hodin od přijetí platby. Zakoupením získávám právo software používat v souladu s licenčními podmínkami. Jakékoli neoprávněné šíření, sdílení nebo úpravy softwaru jsou zakázány." & vbCrLf & vbCrLf &
        "Objednávka, platba a územní omezení" & vbCrLf &
        "Nákup je v současné době omezen na zákazníky s fakturační adresou v České republice. Platba probíhá výhradně bankovním převodem na účet prodejce. Licence bude aktivována až po úspěšném připsání platby. Zavazuji se uvést pravdivé a úplné údaje, protože nesprávné informace mohou zdržet nebo znemožnit zpracování objednávky. Souhlasím s tím, že elektronická komunikace (e‑mail) je plnohodnotným způsobem doručení licenčních údajů a informací o objednávce." & vbCrLf & vbCrLf &
        "Osobní údaje" & vbCrLf &
        "Poskytnuté osobní údaje (e‑mail, fakturační údaje a další informace uvedené při objednávce) jsou zpracovávány výhradně za účelem vyřízení objednávky, vytvoření licence, komunikace ohledně produktu a splnění zákonných povinností, zejména účetních a daňových. Údaje nejsou poskytovány třetím stranám, s výjimkou případů vyžadovaných právními předpisy. Mám právo požadovat přístup ke svým údajům, jejich opravu nebo výmaz v souladu s platnou legislativou. Souhlasím se zpracováním osobních údajů v rozsahu nezbytném pro dokončení objednávky a správu licence."

    ''' <summary>
    ''' English version of the same order terms, with the same section layout.
    ''' </summary>
    Private Text_en As String = "Order Confirmation and Agreement" & vbCrLf &
        "By submitting my order, I confirm that I have read and agree to the following terms:" & vbCrLf & vbCrLf &
        "Nature of the Software and Liability" & vbCrLf &
        "The software is provided in its current state ('as is'), and its functionality may depend on the configuration of my device, operating system, and other technical conditions. I acknowledge that the developer is not responsible for any damage caused by incorrect use, incompatibility, or technical limitations of my device. I agree that the software is not intended for critical or safety‑related applications and that I use it at my own risk." & vbCrLf & vbCrLf &
        "License and Activation" & vbCrLf &
        "The license is non‑transferable and is tied to the email address provided during the order. This email serves as my license identifier and is required for license management. License activation will be completed within 24 hours after the payment is received. By purchasing the software, I obtain the right to use it in accordance with the license terms. Any unauthorized distribution, sharing, or modification of the software is prohibited." & vbCrLf & vbCrLf &
        "Order, Payment, and Territorial Restrictions" & vbCrLf &
        "Purchases are currently limited to customers with a billing address in the Czech Republic. Payment is made exclusively via bank transfer to the seller’s account. The license will be activated only after the payment has been successfully credited. I agree to provide accurate and complete information, as incorrect data may delay or prevent order processing. I acknowledge that electronic communication (email) is a valid method for delivering license details and order information." & vbCrLf & vbCrLf &
        "Personal Data" & vbCrLf &
        "The personal data provided (email, billing information, and other details submitted with the order) are processed solely for the purpose of fulfilling the order, generating the license, communicating about the product, and meeting legal obligations, particularly accounting and tax requirements. The data are not shared with third parties except where required by law. I have the right to request access to my data, as well as their correction or deletion, in accordance with applicable legislation. I consent to the processing of my personal data to the extent necessary for completing the order and managing the license."

    'Move Window
    Private Sub pn_top_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pn_Top.MouseDown
        ' Only the left button starts a drag; other buttons do nothing on the top panel.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Releasing the mouse capture first lets the faked caption click below start Windows'
            ' own move loop, which drags this borderless form.
            ReleaseCapture()
            Call SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

    Public Sub New()
        InitializeComponent()

        ' Set after InitializeComponent so it overrides whatever background the designer assigned.
        Me.BackgroundImage = MyImage.MyImage.WTE_03
    End Sub

    ''' <summary>
    ''' Style and translation run first, so the texts set afterwards in this method are not
    ''' overwritten by translated control texts.
    ''' </summary>
    Private Sub ME_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' nastavení stylu okna
        ApplyStyle(Me)

        ' Překlad textů na formuláři
        Lang.ApplyLanguageToAllControls(Me)

        ' An enum cast with no range check; a number with no named member gives a ToString that is
        ' just the number.
        kupec_licence = CType(id_product, Licence.LicenceList)

        ' Text formuláře
        Me.Text = String.Format(LNG("msg_31"), kupec_licence.ToString())
        txt_Email.Text = kupec_email

        ' předvyplnění z existující objednavky pokud existuje
        If kupec_info.order IsNot Nothing Then
            With kupec_info.order
                billing_name.Text = .billing_name
                billing_street.Text = .billing_street
                billing_city.Text = .billing_city
                billing_country.Text = .billing_country
                billing_zip.Text = .billing_zip
                billing_ico.Text = .billing_ico
            End With
        End If

        ' Set unconditionally after the prefill, so any stored country is replaced; this matches
        ' the terms' limit to Czech billing addresses.
        billing_country.Text = "Česká republika"

        ' cena za produkt
        lbPrice.Text = String.Format(LNG("msg_36"), kupec_licence.ToString(), LicenceModul.GetPriceById(Hlavni.MyLicence.LicencePrice, CInt(kupec_licence)))
        lbPrice.Font = New Drawing.Font("Segoe UI", 10)

    End Sub

    Private Sub pnClose_Click(sender As Object, e As EventArgs) Handles pnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The close panel swaps images for hover (T_02), pressed (T_03) and idle (T_01); releasing the
    ''' left button returns it to hover.
    ''' </summary>
    Private Sub pnClose_MouseEnter(sender As Object, e As EventArgs) Handles pnClose.MouseEnter
        pnClose.BackgroundImage = MyImage.MyImage.WTE_T_02
    End Sub

    Private Sub pnClose_MouseLeave(sender As Object, e As EventArgs) Handles pnClose.MouseLeave
        pnClose.BackgroundImage = MyImage.MyImage.WTE_T_01
    End Sub

    Private Sub pnClose_MouseDown(sender As Object, e As MouseEventArgs) Handles pnClose.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            pnClose.BackgroundImage = MyImage.MyImage.WTE_T_03
        End If
    End Sub

    Private Sub pnClose_MouseUp(sender As Object, e As MouseEventArgs) Handles pnClose.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            pnClose.BackgroundImage = MyImage.MyImage.WTE_T_02
        End If
    End Sub

    Private Sub ME_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        ' Fixed area at x=180, y=60, 300×40 px; DrawString wraps the title inside it, and text
        ' that still does not fit is cut off.
        Dim rec1 As New Rectangle(180, 60, 300, 40)

        Using titleFont As New Font("Segoe UI", 14), titleBrush As New SolidBrush(Color.FromArgb(29, 135, 178))
            e.Graphics.DrawString(Text, titleFont, titleBrush, rec1)
        End Using

    End Sub

    Private Sub pnClose_Paint(sender As Object, e As PaintEventArgs) Handles pnClose.Paint
    End Sub


    ''' <summary>
    ''' Runs on every close path, including after the payment dialog returns, so the main form
    ''' always reappears.
    ''' </summary>
    Private Sub frmFaktura_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        frmHlavni.Show()

    End Sub


    ''' <summary>
    ''' Async Sub event handler; the form stays usable while UpdateBilling is awaited.
    ''' </summary>
    Private Async Sub regButton_Click(sender As Object, e As EventArgs) Handles regButton.Click

        ' kotnrola formulare
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox Then
                Dim txt As TextBox = CType(ctrl, TextBox)
                ' billing_ico is the only optional field; Trim makes a field of just spaces count
                ' as empty, and the first empty box found gets the focus.
                If Not txt.Name = "billing_ico" AndAlso txt.Text.Trim = "" Then
                    MyMsgBox(LNG("msg_33"), vbExclamation, LNG("Warning"))
                    txt.Focus()
                    Exit Sub
                End If
            End If
        Next

        ' Update prijemce faktury
        Dim res As BillingResponse = Await DTB.UpdateBilling(kupec_vs, billing_name.Text, billing_street.Text, billing_city.Text, billing_zip.Text, billing_country.Text, "", billing_ico.Text, "")


        ' Only the exact status "ok" continues; any other value shows msg_34 and leaves the form
        ' open so the user can submit again.
        If res.status = "ok" Then

            ' The payment form gets the same variable symbol, e-mail, product and verify response
            ' that this form received.
            Dim newFrm As New frmPlatba
            newFrm.kupec_vs = Me.kupec_vs
            newFrm.kupec_email = Me.kupec_email
            newFrm.id_product = Me.id_product
            newFrm.kupec_info = Me.kupec_info

            ' Hide rather than Close, because closing would fire frmFaktura_Closed and show
            ' frmHlavni while payment is still open.
            Me.Hide()
            ' ShowDialog blocks until the payment form closes; then this form closes too.
            newFrm.ShowDialog()
            ' Closing here raises frmFaktura_Closed, which brings frmHlavni back after the payment
            ' form has closed.
            Me.Close()

        Else
            MsgBox(LNG("msg_34"), vbCritical)
        End If


    End Sub

End Class
