' Keeps the licence and the saved logins as shared module state, and moves them between memory,
' DPAPI-protected files and the licence server. LoadLicence and LoadLoginList fill MyLicence and
' MyLogins from Base64 files that SaveLicenceList and SaveLoginList write through Crypt. A licence
' that fails to load also wipes the login file. The Reload functions ask DTB.ActivatePC for the
' licence of this PC's fingerprint, store an accepted answer through SaveLicenceFromServer and
' pass errors to HandleActivationError. MyLicence must be set before NastavFormPodleLicence or
' LicencePovolujeLogin run, because both read it without a null check.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.Json
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports QRCoder.PayloadGenerator

Public Module Hlavni

    ' Licence
    Public MyLicence As Licence

    ' Logins - list
    Public MyLogins As New List(Of LoginList)

    ' PC list
    Public MyPcs As New List(Of PcItem)

    ' Cesty k Login a License souborům
    Private CestaKey As String = "C:\ProgramData\WinTagEnter\usk.key"
    Private CestaDate As String = "C:\ProgramData\WinTagEnter\id.lic"
    ''' <summary>
    ''' LoadLicence deletes the login file through its own literal copy of this path, so that
    ''' literal and this field have to name the same file for the cleanup to reach it.
    ''' </summary>
    Public CestaLogin As String = "C:\ProgramData\WinTagEnter\data.dat"

    ' TabPorder
    Public MyTabList As New List(Of Control)

#Region "Form Licence"

    ''' <summary>
    ''' Adapts frmHlavni to MyLicence.ko and puts the tier name into ToolLicence. Each higher paid
    ''' tier disables more licence_box panels: Basic 1–2, Flex 1–3, Business and Individual 1–4. A
    ''' case only sets the properties it names, so a control changed by an earlier call keeps that
    ''' state when a later call takes a case that leaves it alone, for example DGVpc after Domain.
    ''' </summary>
    Public Sub NastavFormPodleLicence()

        With frmHlavni
            ' BOX 'About' text
            .ToolLicence.Text = Lang.LNG("TabPage3") & " " & MyLicence.ko.ToString()

            Select Case MyLicence.ko
                Case Licence.LicenceList.None
                    .t_no_license.Visible = True
                    .pn_CreateLogin.Enabled = False
                    .licence_box_1.Enabled = True
                    .Login_box.Enabled = True
                Case Licence.LicenceList.Free
                    .t_no_license.Visible = False
                    .pn_CreateLogin.Enabled = True
                    .licence_box_1.Enabled = False
                    .email_2.Text = MyLicence.email
                    .Login_box.Enabled = False
                Case Licence.LicenceList.Basic
                    .t_no_license.Visible = False
                    .pn_CreateLogin.Enabled = True
                    .licence_box_1.Enabled = False
                    .licence_box_2.Enabled = False
                    .email_3.Text = MyLicence.email
                    .Login_box.Enabled = True
                Case Licence.LicenceList.Flex
                    .t_no_license.Visible = False
                    .pn_CreateLogin.Enabled = True
                    .licence_box_1.Enabled = False
                    .licence_box_2.Enabled = False
                    .licence_box_3.Enabled = False
                    .email_4.Text = MyLicence.email
                    .Login_box.Enabled = True
                Case Licence.LicenceList.Business
                    .t_no_license.Visible = False
                    .pn_CreateLogin.Enabled = True
                    .licence_box_1.Enabled = False
                    .licence_box_2.Enabled = False
                    .licence_box_3.Enabled = False
                    .licence_box_4.Enabled = False
                    .Login_box.Enabled = True
                Case Licence.LicenceList.Individual
                    .t_no_license.Visible = False
                    .pn_CreateLogin.Enabled = True
                    .licence_box_1.Enabled = False
                    .licence_box_2.Enabled = False
                    .licence_box_3.Enabled = False
                    .licence_box_4.Enabled = False
                    .Login_box.Enabled = True
                Case Licence.LicenceList.Domain
                    .t_no_license.Visible = False
                    .pn_CreateLogin.Enabled = True
                    ' The Domain tier hides licence and PC management. It also replaces the
                    ' tier name set above with domain_text.
                    .TabPage3.Visible = False
                    .Login_box.Visible = False
                    .DGVpc.Visible = False
                    .ToolLicence.Text = MyLicence.domain_text
            End Select
        End With
    End Sub

    ''' <summary>
    ''' ko is rebuilt from id_product instead of using the server's ko: an id_product of 2 becomes
    ''' the LicenceList member with value 2, and a missing one becomes None. Stamping id_computer
    ''' with this PC's fingerprint is what lets LoadLicence accept the file on the next start. The
    ''' result of SaveLicenceList is not passed on, so True only means MyLicence was replaced, and
    ''' the form is not refreshed here.
    ''' </summary>
    Private Function SaveLicenceFromServer(lic As Licence, idPC As String) As Boolean


        If lic.id_product.HasValue Then
            lic.ko = CType(lic.id_product.Value, Licence.LicenceList)
        Else
            lic.ko = Licence.LicenceList.None
        End If
        lic.id_computer = idPC

        MyLicence = lic
        SaveLicenceList()

        Return True
    End Function

    ''' <summary>
    ''' Picks the message by substring tests in the order written, so the first code found in err
    ''' wins. Only licence_disabled and licence_not_found change state: each replaces MyLicence with
    ''' a fresh licence, saves it and refreshes the form. The other codes only inform, and text with
    ''' no known code is shown as it came.
    ''' </summary>
    Private Sub HandleActivationError(err As String)

        If err.Contains("pc_not_found") Then
            MessageBox.Show("Tento počítač není registrovaný pro tuto licenci.", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)

        ElseIf err.Contains("limit_reached") Then
            MessageBox.Show("Byl překročen maximální počet aktivovaných PC." & vbCrLf &
                            "V nastavení/správa zařízení deaktivujte stará zařízení." & vbCrLf,
                        "Limit PC", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        ElseIf err.Contains("licence_disabled") Then
            MessageBox.Show("Licence byla deaktivována. Kontaktujte podporu.",
                        "Licence deaktivována", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MyLicence = LicenceModul.NovaLicence()
            SaveLicenceList()
            NastavFormPodleLicence()

        ElseIf err.Contains("licence_not_found") Then
            ' The email survives the reset, so it is written to the key file and
            ' ReloadLicenceAsync takes its by-email branch again on the next attempt.
            Dim email = MyLicence.email
            MyLicence = LicenceModul.NovaLicence()
            MyLicence.email = email
            SaveLicenceList()
            NastavFormPodleLicence()
            MessageBox.Show("Licence pro tento email neexistuje.",
                        "Chyba licence", MessageBoxButtons.OK, MessageBoxIcon.Error)

        ElseIf err.Contains("insert_failed") Then
            MessageBox.Show("Nepodařilo se zaregistrovat PC. Zkuste to znovu.",
                        "Chyba registrace", MessageBoxButtons.OK, MessageBoxIcon.Error)

        ElseIf err.Contains("too_many_attempts") Then
            MessageBox.Show("Aktivaci lze provést pouze jednou za 10 minut.", "Limit aktivace", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' Obecná chyba (fallback)
            MessageBox.Show("Chyba: " & err, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ' Uloží platnost licence do id.lic
    Public Function SaveLicenceExpiry(expireDate As DateTime) As Boolean
        ' Only the date part is kept, as yyyy-MM-dd, so any time of day is lost. The text gets the
        ' same DPAPI wrapping as the licence, so only the same Windows user can read it back. Any
        ' exception, including a failed directory creation, yields False.
        Try
            ' Zašifrovat datum platnosti
            Dim settings = expireDate.ToString("yyyy-MM-dd")
            Dim enc As String = Crypt.EncryptJsonDpapi(settings)
            Dim dir = Path.GetDirectoryName(CestaDate)
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            Dim utf8 As UTF8Encoding = New UTF8Encoding(False)
            File.WriteAllText(CestaDate, enc, utf8)
            Return True
        Catch
            Return False
        End Try

    End Function

    ' Načíst z usk.key (DPAPI + JSON)
    Public Function LoadLicence() As Licence
        ' Kontrola, zda soubor licence existuje

        If Not File.Exists(CestaKey) Then
            ' Adresář, kde by usk.key měl být
            Dim dir = Path.GetDirectoryName(CestaKey)
            ' Pokud adresář neexistuje, vytvoříme ho
            If Not Directory.Exists(dir) Then
                ' The directory is created first for a reason: File.Delete on a missing file does
                ' nothing, but on a missing directory it throws, and this branch has no Catch.
                Directory.CreateDirectory(dir)

            End If

            ' smazat datove soubory
            File.Delete("C:\ProgramData\WinTagEnter\data.dat")

            Return LicenceModul.NovaLicence()
        End If

        ' Every failure from here on ends the same way: the login file is deleted and a fresh
        ' licence is returned. That covers a blank file, DPAPI refusing it (another user or other
        ' entropy), JSON that does not parse, and a failed PC check.
        Try
            ' Načtení a kontrola obsahu souboru
            Dim raw As String = File.ReadAllText(CestaKey)
            If String.IsNullOrWhiteSpace(raw) Then
                File.Delete("C:\ProgramData\WinTagEnter\data.dat")
                Return LicenceModul.NovaLicence()
            End If

            ' Dešifrování a kontrola nedešifrovaného textu
            Dim json As String = Crypt.DecryptJsonDpapi(raw)
            If String.IsNullOrWhiteSpace(json) Then
                File.Delete("C:\ProgramData\WinTagEnter\data.dat")
                Return LicenceModul.NovaLicence()
            End If

            ' Převedení dešifrovaného textu na objekt Licence
            Dim obj As Licence = JsonConvert.DeserializeObject(Of Licence)(json)
            ' ko is derived from id_product rather than read from the file; an absent id_product
            ' counts as 0 and becomes the LicenceList member with value 0.
            obj.ko = CType(obj.id_product.GetValueOrDefault(0), Licence.LicenceList)
            If obj Is Nothing Then
                File.Delete("C:\ProgramData\WinTagEnter\data.dat")
                Return LicenceModul.NovaLicence()
            End If

            Dim pcId = HW_info.GetFingerprint()

            ' A licence bound to another fingerprint is refused. Copying the key file to another
            ' PC, or a change of the fingerprint, therefore resets the licence and wipes the
            ' logins. A missing id_computer compares as an empty string.
            If (If(obj?.id_computer, "") <> pcId) Then
                MsgBox(Lang.LNG("msg_03"), MsgBoxStyle.Critical, "Error")
                File.Delete("C:\ProgramData\WinTagEnter\data.dat")
                Return LicenceModul.NovaLicence()
            End If

            ' id_domain is recomputed on every load, so any value stored in the file is replaced.
            obj.id_domain = HW_info.GetDomainFingerprint()

            Return obj

        Catch
            File.Delete("C:\ProgramData\WinTagEnter\data.dat")
            Return LicenceModul.NovaLicence()
        End Try
    End Function

    ' Uložení licence do usk.key
    Public Function SaveLicenceList() As Boolean

        ' Serializes all of MyLicence, including ko and id_computer, which LoadLicence later
        ' rederives or checks; any serialization, DPAPI or file error returns False.
        Try
            ' Zašifrovat celou MyLicence pomocí Newtonsoft.Json
            Dim ascii As String = JsonConvert.SerializeObject(MyLicence)
            Dim enc As String = EncryptJsonDpapi(ascii)
            ' Zapsat zašifrovaný řetězec do souboru
            Dim dir = Path.GetDirectoryName(CestaKey)
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            Dim utf8 As UTF8Encoding = New UTF8Encoding(False)
            File.WriteAllText(CestaKey, enc, utf8)

            Return True
        Catch ex As Exception
            ' Chyba zápisu nebo šifrování
            Return False
        End Try

    End Function

#End Region

#Region "Form Login"
    ' Uložení dat Login
    Public Function SaveLoginList(list As List(Of LoginList)) As Boolean
        ' Writes the list passed in, not MyLogins, and replaces the whole file in the Base64 DPAPI
        ' form that LoadLoginList reads.
        Try

            Dim ascii As String = JsonConvert.SerializeObject(list)
            Dim enc As String = EncryptJsonDpapi(ascii)
            Dim dir = Path.GetDirectoryName(CestaLogin)
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            Dim utf8 As UTF8Encoding = New UTF8Encoding(False)
            File.WriteAllText(CestaLogin, enc, utf8)
            Return True
        Catch ex As Exception
            ' Chyba zápisu nebo šifrování
            Return False
        End Try
    End Function

    ' Načtení dat Login
    Public Function LoadLoginList() As List(Of LoginList)
        ' Returns an empty list, never Nothing, for a missing, blank, undecryptable or unparsable
        ' file, so callers cannot tell a corrupt file from an empty one. A JSON null also ends as
        ' an empty list through the check below.
        If Not File.Exists(CestaLogin) Then
            ' Vracíme prázdný seznam, backup musíme prvně vytvořit
            Return New List(Of LoginList)()
        End If

        Try

            Dim raw = File.ReadAllText(CestaLogin)
            If String.IsNullOrWhiteSpace(raw) Then
                Return New List(Of LoginList)()
            End If

            Dim json As String = DecryptJsonDpapi(raw)
            If String.IsNullOrWhiteSpace(json) Then
                Return New List(Of LoginList)()
            End If

            Dim list = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of LoginList))(json)
            If list Is Nothing Then
                Return New List(Of LoginList)()
            End If

            Return list
        Catch
            Return New List(Of LoginList)()
        End Try

    End Function

#End Region

#Region "Kontroly"

    ''' <summary>
    ''' Checks run in a fixed order. A domain licence allows anything, a disabled non-Free licence
    ''' refuses, and an empty list allows. A new login is refused once the distinct logins reach
    ''' max_login, and any add is refused once the entries reach max_tag. Example with logins alpha
    ''' and beta, max_login 2 and max_tag 5: ALPHA matches alpha ignoring case, skips the login
    ''' limit and passes because 2 &lt; 5, while gamma is new and 2 &gt;= 2 refuses it.
    ''' </summary>
    Public Function LicencePovolujeLogin(newLogin As String) As Boolean
        ' Ověřená licence  - test na nove logiky
        If MyLicence.domain_licence Then Return True

        ' A Free licence passes even when enabled is False; every other tier, None included, needs
        ' enabled set.
        If MyLicence.ko <> Licence.LicenceList.Free AndAlso Not MyLicence.enabled Then
            Return False
        End If


        ' 1. Pokud žádné logy nejsou, vše je povoleno
        If MyLogins Is Nothing OrElse MyLogins.Count = 0 Then Return True

        ' 2. Zjistit, jestli už tento login existuje
        Dim loginExists As Boolean = MyLogins.Any(Function(x) x.Login.Equals(newLogin, StringComparison.OrdinalIgnoreCase))

        ' 3. Spočítat počet unikátních loginů
        Dim currentLoginCount As Integer = MyLogins.Select(Function(x) x.Login).Distinct().Count()

        ' 4. Pokud typ je login a ten login už existuje, není důvod nic kontrolovat (není třeba zvyšovat limit)
        If Not loginExists AndAlso currentLoginCount >= MyLicence.max_login Then
            Return False ' Nelze přidat další login, dosažen limit loginů
        End If

        ' 5. Projít všechny logy a spočítat počet kartiček (items)
        Dim allTagsCount As Integer = MyLogins.Count

        ' 6. Zjisti, jestli je ještě prostor pro další tag
        If allTagsCount >= MyLicence.max_tag Then
            ' Each LoginList entry counts as one tag, so this limit applies even when the login
            ' already exists.
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Tags compare ignoring case, so Tag1 is taken when TAG1 exists; a missing or empty list
    ''' leaves every tag free.
    ''' </summary>
    Public Function TagJeVolny(newTag As String) As Boolean
        ' Pokud seznam neexistuje, je Tag je Volný
        If MyLogins Is Nothing Then Return True

        ' Vrátí, jestli je Tag obsazený True/False
        Return Not MyLogins.Any(Function(x) x.Tag.Equals(newTag, StringComparison.OrdinalIgnoreCase))
    End Function

#End Region

#Region "Information"

    Public Function ZiskejSpravneUzivatelskeJmeno() As String
        Try
            Dim process As New System.Diagnostics.Process()
            process.StartInfo.FileName = "whoami"
            process.StartInfo.RedirectStandardOutput = True
            process.StartInfo.UseShellExecute = False
            process.StartInfo.CreateNoWindow = True

            process.Start()
            ' ReadLine gives Nothing when whoami prints nothing; Trim then throws and the Catch
            ' turns that into Nothing.
            Dim fullUserName As String = process.StandardOutput.ReadLine().Trim()
            process.Dispose()

            ' Pokud prázdný výstup, vrátíme Nothing
            If String.IsNullOrEmpty(fullUserName) Then Return Nothing

            ' Pokud je to MicrosoftAccount, vrátit jen jméno bez prefixu
            If fullUserName.StartsWith("MicrosoftAccount\", StringComparison.OrdinalIgnoreCase) Then
                Return fullUserName.Substring("MicrosoftAccount\".Length)
            End If

            ' Pokud je v output DOMAIN\User, rozdělíme
            If fullUserName.Contains("\") Then
                Dim parts = fullUserName.Split("\"c)
                ' A name with more than one backslash splits into more than two parts and is
                ' returned unchanged by the final Return.
                If parts.Length = 2 Then
                    Dim domain = parts(0)
                    Dim userName = parts(1)

                    Dim computerName As String = Environment.MachineName
                    ' Pokud je běžný uživatel na tomto PC, vrátí jen uživatelské jméno (bez PC názvu)
                    If domain.Equals(computerName, StringComparison.OrdinalIgnoreCase) Then
                        Return userName
                    Else
                        ' Máme doménu, vrátíme ji včetně oddělovače
                        Return domain & "\" & userName
                    End If
                End If
            End If

            ' Pokud nemá oddělovač, prostě jméno
            Return fullUserName

        Catch ex As Exception
            ' V případě chyby raději nevrátit nic
            Return Nothing
        End Try
    End Function


    Public Function IsValidEmail(email As String) As Boolean
        If String.IsNullOrWhiteSpace(email) Then
            Return False
        End If

        ' Neprázdné a nemá mezeru
        If email.Contains(" ") Then
            Return False
        End If

        ' Musí obsahovat @
        If Not email.Contains("@") Then
            Return False
        End If

        ' Jednoduchý regex pro e-mail
        Dim pattern As String = "^[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}$"
        Return Regex.IsMatch(email, pattern)
    End Function

#End Region

#Region "Web_Connektion"

    ''' <summary>
    ''' Activates this PC under the stored email with no Try, so a network exception or a null
    ''' response reaches the caller. Success stores the licence but does not refresh the form.
    ''' </summary>
    Public Async Function ReloadLicenceByEmailAsync() As Task(Of Boolean)

        Dim pcId As String = HW_info.GetFingerprint()
        Dim resp As VerifyResponseLicence = Await DTB.ActivatePC(MyLicence.email, pcId)
        If resp.status = "ok" Then
            Return SaveLicenceFromServer(resp.licence, pcId)
        Else
            HandleActivationError(resp.error)
            Return False
        End If
    End Function

    ''' <summary>
    ''' With an empty email it looks up by fingerprint alone and behaves like
    ''' ReloadLicenceByPCAsync; otherwise it behaves like ReloadLicenceByEmailAsync. Unlike those
    ''' two, any exception is caught, shown in a message box and turned into False.
    ''' </summary>
    Public Async Function ReloadLicenceAsync() As Task(Of Boolean)
        Try
            Dim pcId As String = HW_info.GetFingerprint()
            If String.IsNullOrWhiteSpace(MyLicence.email) Then
                ' Dohledej podle computer_id
                Dim resp As VerifyResponseLicence = Await DTB.ActivatePC("", pcId)
                ' The rate-limit code is tested before status and without regard to case, so it
                ' gets its own localized message instead of the generic msg_23.
                If resp.error IsNot Nothing AndAlso resp.error.ToLower().Contains("too_many_attempts") Then
                    MyMsgBoxM.MyMsgBox(Lang.LNG("msg_42"), MsgBoxStyle.Exclamation, "Time limit")
                    Return False
                End If

                If resp.status = "ok" Then
                    ' This reads the ko sent by the server, before SaveLicenceFromServer
                    ' recomputes it from id_product. A Free licence found by fingerprint is never
                    ' stored, and the warning appears only while no licence is held.
                    If resp.licence.ko = Licence.LicenceList.Free Then
                        If MyLicence.ko = Licence.LicenceList.None Then
                            MsgBox("Free licence neumožňuje obnovu licence", MsgBoxStyle.Exclamation, "Free licence")

                        End If
                        Return False ' Free licence neumožňuje obnovu - preventivne
                    End If
                    Return SaveLicenceFromServer(resp.licence, pcId)
                Else

                    MyMsgBoxM.MyMsgBox(Lang.LNG("msg_23"), MsgBoxStyle.Exclamation, "WinTagEnter")
                    Return False
                End If
            Else
                ' Dohledej podle emailu
                Dim resp As VerifyResponseLicence = Await DTB.ActivatePC(MyLicence.email, pcId)
                If resp.status = "ok" Then
                    Return SaveLicenceFromServer(resp.licence, pcId)
                Else
                    HandleActivationError(resp.error)
                    Return False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Neočekávaná chyba: " & ex.Message)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Uses the same fingerprint lookup as the empty-email branch of ReloadLicenceAsync, but has no
    ''' Try, so exceptions reach the caller.
    ''' </summary>
    Public Async Function ReloadLicenceByPCAsync() As Task(Of Boolean)

        Dim pcId As String = HW_info.GetFingerprint()
        ' Dohledej podle computer_id
        Dim resp As VerifyResponseLicence = Await DTB.ActivatePC("", pcId)
        If resp.error IsNot Nothing AndAlso resp.error.ToLower().Contains("too_many_attempts") Then
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_42"), MsgBoxStyle.Exclamation, "Time limit")
            Return False
        End If

        If resp.status = "ok" Then
            If resp.licence.ko = Licence.LicenceList.Free Then
                If MyLicence.ko = Licence.LicenceList.None Then
                    MsgBox("Free licence neumožňuje obnovu licence", MsgBoxStyle.Exclamation, "Free licence")

                End If
                Return False ' Free licence neumožňuje obnovu - preventivne
            End If
            Return SaveLicenceFromServer(resp.licence, pcId)
        Else

            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_23"), MsgBoxStyle.Exclamation, "WinTagEnter")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Hands a published version newer than vr to NovaVerze, on the thread of the window that owns
    ''' it. A failed fetch or a text that is not a version ends quietly.
    ''' </summary>
    Public Async Function CheckForUpdatesAsync(vr As String, NovaVerze As Action(Of String)) As Task
        Dim web As String = Await DTB.ZiskejVerziAsync()
        Dim nova As Version = Nothing
        ' Version compares numerically: web 1.10.0 against vr 1.2.0 counts as newer. Web 1.2
        ' against vr 1.2.0 counts as older, because a missing build part ranks below 0. A vr that
        ' is not a version makes New Version throw.
        If web Is Nothing OrElse Not Version.TryParse(web, nova) OrElse nova <= New Version(vr) Then Return
        ' When the delegate's target object is a Control, Invoke runs the callback on that
        ' control's thread and waits for it; any other target, or none, means a direct call on the
        ' current thread.
        Dim okno = TryCast(NovaVerze.Target, Control)
        If okno IsNot Nothing Then
            okno.Invoke(NovaVerze, web)
        Else
            NovaVerze(web)
        End If
    End Function

#End Region

End Module
