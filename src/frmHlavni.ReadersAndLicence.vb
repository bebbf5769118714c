' Drives the form's reader, driver and licence controls. It masks a grid column, launches driver
' tools, lists detected readers, pages between two pairs of reader boxes, sets the application
' lock password and runs the e-mail verification and activation flow for product licence boxes.
' Each licence box is found by a product id taken from the pressed button's Tag, and the code
' expects box licence_box_N to hold email_N, sendcode_N, code_N and aktivovat_N.
' UniversalSendEmail sends the verification e-mail and, on "sent", freezes the e-mail field and
' enables activation. The activation handler then creates the order and either opens the invoice
' form or activates this computer and saves the licence.
Imports System.IO

Partial Public Class frmHlavni
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Masks values in the id_pc column so only their first 20 characters are readable. For
    ''' example, a 32-character value shows its first 20 characters followed by 12 asterisks, while
    ''' values of 20 characters or fewer keep the grid's default formatting.
    ''' </summary>
    Private Sub DGVpc_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DGVpc.CellFormatting
        ' Zamezíme spuštění na očekávané chyby
        If e.RowIndex < 0 OrElse e.RowIndex >= DGVpc.Rows.Count Then
            Exit Sub
        End If

        ' Zjistíme, jestli jde o validní data
        Dim dttmp As CurrencyManager = DirectCast(DGVpc.BindingContext(DGVpc.DataSource), CurrencyManager)
        If e.RowIndex >= dttmp.Count Then
            Exit Sub
        End If

        ' Zajištění, že formátování je aplikováno na sloupec "id_pc"
        If DGVpc.Columns(e.ColumnIndex).Name = "id_pc" AndAlso e.Value IsNot Nothing Then
            Dim originalValue As String = e.Value.ToString()

            ' Maskování - zobrazíme pouze prvních 20 znaků a zbytek nahradíme '*'
            Dim nchrs As Integer = 20
            If originalValue.Length > nchrs Then
                ' Nechám první NCHRS znaky nezamaskované

                Dim maskedValue As String = originalValue.Substring(0, nchrs) & New String("*"c, originalValue.Length - nchrs)
                e.Value = maskedValue
                ' FormattingApplied tells the grid the masked string is final, so it does not
                ' convert the value again.
                e.FormattingApplied = True
            End If
        End If
    End Sub

    Private Sub pnClose_Paint(sender As Object, e As PaintEventArgs) Handles pnClose.Paint

    End Sub

    Private Sub aktivovat_3_Click(sender As Object, e As EventArgs) Handles aktivovat_3.Click

    End Sub

    ''' <summary>
    ''' Starts the reader configuration tool with the firmware image as its argument, after checking
    ''' that both files exist at their fixed paths. A missing file or a failed start shows the same
    ''' message, msg_38.
    ''' </summary>
    Private Sub rfid_bt_1_Click(sender As Object, e As EventArgs) Handles rfid_bt_1.Click
        Dim exe As String
        exe = "C:\ProgramData\WinTagEnter\Drivers\Elatec\AppBlaster.exe"

        Dim bix As String
        bix = "C:\ProgramData\WinTagEnter\Drivers\Elatec\TWN4_xCx480_SP1100_WTE.bix"
        ' Kontrola existence souborů
        If Not File.Exists(exe) Then
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_38"), MsgBoxStyle.Critical, "Elatec files")
            Exit Sub
        End If
        If Not File.Exists(bix) Then
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_38"), MsgBoxStyle.Critical, "Elatec files")
            Exit Sub
        End If

        Try
            Dim startInfo As New ProcessStartInfo With {
                .FileName = exe,
                .Arguments = $"""{bix}""",
                .UseShellExecute = True
            }
            Process.Start(startInfo)
        Catch ex As Exception
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_38"), MsgBoxStyle.Critical, "Elatec files")
        End Try


    End Sub

    ''' <summary>
    ''' Shows every detected reader in one message box, one line each with its friendly name and
    ''' type. When none are found, a warning appears instead.
    ''' </summary>
    Private Sub bt_rfid_Click(sender As Object, e As EventArgs) Handles bt_rfid.Click
        Dim readers = RFID.DetectReaders()
        Dim s As String = ""
        If readers.Count = 0 Then
            MyMsgBoxM.MyMsgBox("Nenalezeny žádné", MsgBoxStyle.Exclamation, "WinTagEnter")
            Exit Sub
        End If
        For Each r In readers
            s += r.FriendlyName & " " & r.Typ.ToString & ControlChars.CrLf
        Next
        MyMsgBoxM.MyMsgBox(s, MsgBoxStyle.Information, "WinTagEnter")
    End Sub

    ''' <summary>
    ''' Shared by two buttons: each button's Tag holds the full path of the driver program to start,
    ''' read late-bound from sender.
    ''' </summary>
    Private Sub rfid_bt_2_Click(sender As Object, e As EventArgs) Handles rfid_bt_2.Click, rfid_bt_3.Click
        Dim exe As String = sender.tag
        If Not File.Exists(exe) Then
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_38"), MsgBoxStyle.Critical, "Driver files")
            Exit Sub
        End If
        Try
            Dim startInfo As New ProcessStartInfo With {
                    .FileName = exe,
                    .UseShellExecute = True
                }
            Process.Start(startInfo)
        Catch ex As Exception
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_38"), MsgBoxStyle.Critical, "Driver files")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the domain fingerprint to the clipboard and shows it. A result of "0" is treated as
    ''' no fingerprint: the clipboard is left untouched and msg_52 is shown.
    ''' </summary>
    Private Sub ToolLicence_DoubleClick(sender As Object, e As EventArgs) Handles ToolLicence.DoubleClick

        Dim fingerprint = HW_info.GetDomainFingerprint()
        If fingerprint <> "0" Then
            Clipboard.SetText(fingerprint)
            MyMsgBoxM.MyMsgBox(fingerprint & " " & Lang.LNG("msg_51"), MsgBoxStyle.Information, "WinTagEnter")
        Else
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_52"), MsgBoxStyle.Information, "WinTagEnter")
        End If


    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        ' PageRFID stays between 1 and 2: next only moves up from 1, previous only moves down from
        ' 2, and each change redraws the reader boxes through NastavRfidBox.
        If PageRFID < 2 Then
            PageRFID += 1
            NastavRfidBox()
        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If PageRFID > 1 Then
            PageRFID -= 1
            NastavRfidBox()
        End If
    End Sub
    ''' <summary>
    ''' Page 2 moves rfid_3 and rfid_4 onto the positions of rfid_1 and rfid_2 and hides that first
    ''' pair, so both pages fill the same place. Any page value other than 1 or 2 leaves the boxes
    ''' as they are.
    ''' </summary>
    Private Sub NastavRfidBox()
        Select Case PageRFID
            Case 1
                rfid_3.Visible = False
                rfid_1.Visible = True
                rfid_4.Visible = False
                rfid_2.Visible = True

            Case 2
                rfid_3.Location = rfid_1.Location
                rfid_3.Visible = True
                rfid_1.Visible = False
                rfid_4.Location = rfid_2.Location
                rfid_4.Visible = True
                rfid_2.Visible = False

        End Select

    End Sub

    Private Sub btLogin_Click(sender As Object, e As EventArgs) Handles btLogin.Click
        txtJmeno.Text = Hlavni.ZiskejSpravneUzivatelskeJmeno()
    End Sub

    Private Sub btAppLock_Click(sender As Object, e As EventArgs) Handles btAppLock.Click

        ' A Free licence cannot set a lock password; the handler stops with msg_44 before anything
        ' changes.
        If MyLicence.ko = Licence.LicenceList.Free Then
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_44"), MsgBoxStyle.Exclamation, "WinTagEnter")
            Exit Sub
        End If

        ' Nothing is turned into an empty string so that the Length checks below can run.
        If MyLicence.AppLockPassword Is Nothing Then
            MyLicence.AppLockPassword = ""
        End If

        'Pokud je Prázdné a je nastaven starý, nastavít prázdný
        If txtAppPass.TextLength = 0 And MyLicence.AppLockPassword.Length >= 6 Then
            MyLicence.AppLockPassword = ""
            SaveLicenceList()
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_45"), MsgBoxStyle.Information, "WinTagEnter")
            Exit Sub
        End If

        ' New passwords need at least six characters.
        If txtAppPass.TextLength < 6 Then
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_46"), MsgBoxStyle.Exclamation, "WinTagEnter")
            Exit Sub
        End If

        If MyMsgBoxM.MyMsgBox(Lang.LNG("msg_48"), MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Nastavení hesla") = MsgBoxResult.Ok Then
            ' The new password is stored before verification. On any result other than ok, the
            ' password that was set before is put back and saved.
            Dim oldPass As String = MyLicence.AppLockPassword
            MyLicence.AppLockPassword = txtAppPass.Text
            Select Case AppLocker.PassVerify()
                Case frmLock.myReturn.ok
                    SaveLicenceList()
                Case Else
                    MyMsgBoxM.MyMsgBox("Hesla se neshodují", MsgBoxStyle.Critical, "WinTagEnter")
                    MyLicence.AppLockPassword = oldPass
                    SaveLicenceList()
                    txtAppPass.Text = ""
                    Exit Sub
            End Select

            ' Reached only after PassVerify returned ok and the licence was saved with the new
            ' password.
            txtAppPass.Text = ""
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_47"), MsgBoxStyle.Information, "WinTagEnter")
        End If

    End Sub

    ''' <summary>
    ''' All four send buttons share this handler; each Tag carries its product id, which is
    ''' converted to Integer when passed on.
    ''' </summary>
    Private Async Sub sendcode_1_Click(sender As Object, e As EventArgs) Handles sendcode_1.Click, sendcode_2.Click, sendcode_3.Click, sendcode_4.Click
        Await UniversalSendEmail(sender.tag)
    End Sub

    ''' <summary>
    ''' Activates a product licence box. A blank code box does nothing, and a blank e-mail box only
    ''' disables the activation button; otherwise an order is created from the product id in the
    ''' button's Tag.
    ''' </summary>
    Private Async Sub aktivovat_1_Click(sender As Object, e As EventArgs) Handles aktivovat_1.Click, aktivovat_2.Click, aktivovat_3.Click, aktivovat_4.Click

        Dim id_prod As Integer = sender.tag

        Dim prodcontrol = FindControlRecursive(Panel3, "licence_box_" & (id_prod).ToString)
        Dim emailbox As TextBox = prodcontrol.Controls("email_" & (id_prod).ToString)
        Dim sendcode As Button = prodcontrol.Controls("sendcode_" & (id_prod).ToString)
        Dim codebox As TextBox = prodcontrol.Controls("code_" & (id_prod).ToString)
        Dim aktivovat As Button = prodcontrol.Controls("aktivovat_" & (id_prod).ToString)


        If String.IsNullOrWhiteSpace(codebox.Text) Then

        Else
            'Verifikace něco skutečně bylo zadáno
            If String.IsNullOrWhiteSpace(emailbox.Text) Then
                aktivovat.Enabled = False
            Else
                If codebox.Text = "" Then

                Else
                    'Vytvoření objednávky a ověření kódu
                    Dim Qres As VerifyResponse
                    Qres = Await UniversalCreateOrder(sender.tag)
                    ' Both "ok" and "already_ordered" lead to the invoice form, which receives the
                    ' product id, the licence e-mail, the returned vs value and the full response.
                    If Qres.status = "ok" OrElse Qres.status = "already_ordered" Then
                        emailbox.Text = ""
                        codebox.Text = ""

                        ' Vytvoření instance potomka
                        Dim myChild As New frmFaktura()
                        myChild.id_product = sender.tag
                        myChild.kupec_email = (MyLicence.email)
                        myChild.kupec_vs = Qres.vs
                        myChild.kupec_info = Qres
                        ' The main form stays hidden while the modal invoice form is open and
                        ' reappears when that dialog closes.
                        Me.Hide()
                        myChild.ShowDialog()
                        Me.Show()

                    ElseIf (Qres.status = "free_licence_created") Then
                        ' Zamknutí formuláře
                        UIlock(sender, True)

                        ' Finally always unlocks the form again; an exception inside this block
                        ' ends activation without any message.
                        Try
                            ' musí to tady být kvůli DB
                            Dim Lres As VerifyResponseLicence

                            ' Zde převezmu přesně formát licence
                            Lres = Await DTB.ActivatePC(MyLicence.email, MyLicence.id_computer)

                            ' The debugger break fires only when a debugger is attached, so normal
                            ' runs are not interrupted on a non-ok status.
                            If Lres.status <> "ok" Then
                                If System.Diagnostics.Debugger.IsAttached Then
                                    System.Diagnostics.Debugger.Break()
                                End If
                            End If

                            Select Case Lres.status
                                Case "ok"
                                    ' The whole licence object is replaced by the one from the
                                    ' server. Its id_computer is then set to the local hardware
                                    ' fingerprint and EndFree is cleared before saving, so the
                                    ' stored copy carries this computer's fingerprint.
                                    MyLicence = Lres.licence
                                    MyLicence.id_computer = HW_info.GetFingerprint
                                    ' Zneplatnění částečného nastavení
                                    MyLicence.EndFree = False
                                    SaveLicenceList()
                                    ' The form is reconfigured for the new licence before this box
                                    ' is cleared and disabled.
                                    Hlavni.NastavFormPodleLicence()

                                    ' *** Smazání textu v textboxech ***
                                    codebox.Text = ""
                                    emailbox.Text = ""
                                    prodcontrol.Enabled = False

                                    Dim USpr = ""
                                    ' A Free licence shows msg_15 with the licence kind's name
                                    ' inserted; any other kind shows msg_24.
                                    If MyLicence.ko = Licence.LicenceList.Free Then
                                        USpr = String.Format(Lang.LNG("msg_15"), MyLicence.ko.ToString)
                                    Else
                                        USpr = Lang.LNG("msg_24")
                                    End If

                                    MyMsgBoxM.MyMsgBox(USpr, MsgBoxStyle.Information, Lang.LNG("Saved"))
                            End Select
                        Catch ex As Exception

                        Finally
                            ' Odemknutí formuláře
                            UIlock(sender, False)

                        End Try


                    End If
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Finds the box controls from the product id, checks the e-mail address, sends the
    ''' verification request through DTB.SendVerifyEmail, and sets the state of the box from the
    ''' returned status.
    ''' </summary>
    Private Async Function UniversalSendEmail(id_product As Integer) As System.Threading.Tasks.Task

        Dim emailbox As TextBox
        Dim sendcode As Button
        Dim codebox As TextBox
        Dim aktivovat As Button

        Dim id_prod As Integer = id_product
        Dim prodcontrol = FindControlRecursive(Panel3, "licence_box_" & (id_prod).ToString)
        emailbox = prodcontrol.Controls("email_" & (id_prod).ToString)
        sendcode = prodcontrol.Controls("sendcode_" & (id_prod).ToString)
        codebox = prodcontrol.Controls("code_" & (id_prod).ToString)
        aktivovat = prodcontrol.Controls("aktivovat_" & (id_prod).ToString)

        ' Kontrola, zda je zadán validní e-mail z licence boxu
        If Not IsValidEmail(emailbox.Text) Then
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_16"), MsgBoxStyle.Critical, Lang.LNG("Warning"))
            Exit Function
        End If

        ' A disabled e-mail field means a code was already sent for this box, so a repeated press
        ' only shows msg_20.
        If emailbox.Enabled = False Then
            'Toto je na další volby, když se n něho klikne bez první volby
            MyMsgBoxM.MyMsgBox(Lang.LNG("msg_20"), MsgBoxStyle.Critical, Lang.LNG("Error"))
            Exit Function
        End If

        ' Zamknutí formuláře
        UIlock(sendcode, True)
        ' The send button stays locked during the request; Finally unlocks it on every exit,
        ' including the early Exit Function when no response came back.
        Try
            Dim VerifyState = Await DTB.SendVerifyEmail(emailbox.Text, id_product)

            If VerifyState Is Nothing Then
                MyMsgBoxM.MyMsgBox(String.Format(Lang.LNG("msg_error"), "fm001"), MsgBoxStyle.Critical, "Error")
                Exit Function
            End If

            Select Case VerifyState.status
                ' "sent" moves the box to the code stage: the e-mail and send button are frozen,
                ' the code field is cleared and activation is enabled.
                Case "sent"
                    emailbox.Enabled = False
                    sendcode.Enabled = False
                    codebox.Text = ""
                    aktivovat.Enabled = True

                ' Both "already" statuses clear the fields and disable the whole box, so that
                ' product cannot be requested again from this form.
                Case "already_licensed"
                    ' Licence s tímto e-mailem již je vytvořena
                    codebox.Text = ""
                    emailbox.Text = ""
                    If prodcontrol IsNot Nothing Then
                        prodcontrol.Enabled = False
                    End If

                    MyMsgBoxM.MyMsgBox(Lang.LNG("msg_21"), MsgBoxStyle.Exclamation, Lang.LNG("Warning"))

                Case "already_ordered"
                    codebox.Text = ""
                    emailbox.Text = ""
                    If prodcontrol IsNot Nothing Then
                        prodcontrol.Enabled = False
                    End If

                    MyMsgBoxM.MyMsgBox(Lang.LNG("msg_19"), MsgBoxStyle.Exclamation, Lang.LNG("Warning"))

                ' "too_soon" leaves the box unchanged so the user can send again later.
                Case "too_soon"
                    MyMsgBoxM.MyMsgBox(Lang.LNG("msg_18"), MsgBoxStyle.Exclamation, Lang.LNG("Warning"))
                Case "error"
                    MyMsgBoxM.MyMsgBox(String.Format(Lang.LNG("msg_error"), "fm002 " & VerifyState.[error]), MsgBoxStyle.Critical, "Error")
                ' An unknown status is reported with code fm003 followed by the status text.
                Case Else
                    MyMsgBoxM.MyMsgBox(String.Format(Lang.LNG("msg_error"), "fm003 " & VerifyState.status), MsgBoxStyle.Critical, "Error")
            End Select

        Catch ex As Exception
            MyMsgBoxM.MyMsgBox(String.Format(Lang.LNG("msg_error"), "fm004 " & ex.Message), MsgBoxStyle.Critical, "Error")
        Finally
            ' Odemknutí formuláře
            UIlock(sendcode, False)
        End Try
    End Function

End Class
