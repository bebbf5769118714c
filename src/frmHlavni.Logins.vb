' Manages saved logins that are tied to RFID tags. It binds MyLogins and MyPcs to two grids, then
' validates, stores, edits and deletes login entries. It reads a tag from the first serial reader
' that RFID.DetectReaders returns. btRfid_Click opens the port SP and starts RfidTimeout, and
' OnDataReceived parses the reader's output and raises DataReceived. The port is closed either
' after a value is read or when the timer fires. Shared state (SP, ActiveReader, MyLogins,
' MyLicence, PageLicence) links the handlers, and the licence tier decides whether saving,
' deleting and the post-save prefill are allowed.
Imports System.IO.Ports
Imports System.Reflection
Imports System.Text
Imports WinTagEnter.Lang
Imports WinTagEnter.WinTagEnter.MyImage

Partial Public Class frmHlavni
    Inherits System.Windows.Forms.Form

#Region "RFCQ"

    ''' <summary>
    ''' Rebuilds both grids after any change to MyLogins, the licence or the language. The device
    ''' grid is bound only when MyLogins exists, so with no login list DGVpc keeps its previous
    ''' binding.
    ''' </summary>
    Private Sub NastavDGVdata()
        ' Resetting to Nothing first makes assigning the same MyLogins instance again really
        ' rebind, so added or removed entries and regenerated columns appear.
        DGV.DataSource = Nothing
        If MyLogins IsNot Nothing Then
            DGV.DataSource = MyLogins
            With DGV
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                ' Columns(name) returns Nothing for a missing column, so the list items must
                ' expose Pass and Tag properties or these lines throw.
                .Columns("Pass").Visible = False
                .Columns("Tag").Visible = False
                ' 🔤 Přeložení hlaviček
                For Each col In DGV.Columns
                    ' Headers are looked up by column name, so translation keys must match the
                    ' bound property names.
                    col.HeaderText = LNG(col.Name) ' předpokládá, že máš funkci LNG("db_*")
                Next
                If MyLicence.max_login = 1 Then
                    Dim LastLoginIndex As Integer = MyLogins.Count()
                End If
            End With

            Call ResizeDGV(DGV)
            ' 🖥️ DGV pro zarízení
            With DGVpc
                ' The retired column must exist in the device list's items for the same reason as
                ' Pass and Tag above.
                .DataSource = MyPcs
                .Columns("retired").Visible = False

                ' 🔤 Přeložení hlaviček
                For Each col In DGVpc.Columns
                    col.HeaderText = LNG(col.Name) ' stejné jako u DGV
                Next
                ' The device grid always gets a delete column, while the login grid gets one only
                ' from licence tier 2 upward.
                AddDelButToCol(DGVpc)
                ResizeDGV(DGVpc)

            End With

            If MyLicence.ko >= 2 Then
                AddDelButToCol(DGV)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fits the grid height to its rows: header + rows × row height + 1, clamped between header + 1
    ''' and 318. With header 23 and rows 22: 5 rows give 134, 0 rows give 24, and 20 rows give 464,
    ''' which is cut to 318. Rows.Count includes the new-row placeholder when the grid allows adding
    ''' rows.
    ''' </summary>
    Private Sub ResizeDGV(DataG As DataGridView)
        ' Výpočetní konstanty
        Dim HeadHeight As Integer = DataG.ColumnHeadersHeight
        Dim RowHeight As Integer = DataG.RowTemplate.Height
        Dim RowCount As Integer = DataG.Rows.Count
        Dim NewHeight As Integer = HeadHeight + (RowHeight * RowCount) + 1 ' +1 pokud není viditelná vodorovná hrana
        Dim minHeight = HeadHeight + 1
        Dim maxHeight = 318
        DataG.Height = Math.Max(minHeight, Math.Min(NewHeight, maxHeight))
    End Sub

    ''' <summary>
    ''' Adds the delete image column only once. Later calls, for example after a rebind regenerated
    ''' the bound columns, just move it back to the last display position.
    ''' </summary>
    Private Sub AddDelButToCol(DataG As DataGridView)
        ' 🔴 Přidání mazacího křížku
        If Not DataG.Columns.Contains("ColDelete") Then
            Dim btnCol As New DataGridViewImageColumn()
            btnCol.Name = "ColDelete"
            btnCol.HeaderText = ""
            btnCol.Width = 32
            ' AutoSizeMode None keeps the 32-pixel width even though the grid uses Fill mode for
            ' its other columns.
            btnCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            btnCol.Image = WTE_T_05
            btnCol.ImageLayout = DataGridViewImageCellLayout.Zoom
            DataG.Columns.Add(btnCol)
            btnCol.DisplayIndex = DataG.Columns.Count - 1 ' vlož nakonec
        Else
            ' 🟢 Pokud už existuje, pouze zajistíme, že je na konci
            DataG.Columns("ColDelete").DisplayIndex = DataG.Columns.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Hides every panel in MyTabList and shows only the selected one at a fixed position. If
    ''' tab.Tab is Nothing, all panels stay hidden. Suspending layout keeps the panel swap from
    ''' redrawing the form piece by piece.
    ''' </summary>
    Public Sub ActivateTab(tab As MyTabSelect)
        Me.SuspendLayout()

        For Each p As Panel In MyTabList
            p.Visible = False
        Next

        If tab.Tab IsNot Nothing Then
            tab.Tab.Location = New Point(35, 114)
            tab.Tab.Visible = True
        End If
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Runs its checks in a fixed order and returns False at the first failure: tag and note, tag
    ''' availability, an enabled licence, login and password, the licence login filter, and a domain
    ''' password check. silent suppresses only the message boxes, not the field clearing done by the
    ''' login filter.
    ''' </summary>
    Private Function KontrolaUdaju(Optional silent As Boolean = False) As Boolean
        Try

            ' tohle je minimum co je potřeba vyplnit
            If String.IsNullOrWhiteSpace(txtTag.Text) OrElse String.IsNullOrWhiteSpace(txtPopis.Text) Then
                If Not silent Then MyMsgBoxM.MyMsgBox(LNG("msg_02"), MsgBoxStyle.Critical, LNG("Error"))
                Return False
            End If

            ' The tag is checked as typed, while ZapisUdaju stores only its first 14 characters.
            If Not TagJeVolny(txtTag.Text) Then
                If Not silent Then MyMsgBoxM.MyMsgBox(LNG("msg_10"), MsgBoxStyle.Exclamation, LNG("Error"))
                Return False
            End If

            ' A Free licence skips the enabled check, so only paid tiers can fail here.
            If MyLicence.ko <> Licence.LicenceList.Free AndAlso Not MyLicence.enabled Then
                If Not silent Then MyMsgBoxM.MyMsgBox(LNG("msg_04"), MsgBoxStyle.Critical, LNG("Error"))
                Return False
            End If

            If String.IsNullOrWhiteSpace(txtJmeno.Text) OrElse String.IsNullOrWhiteSpace(txtHeslo.Text) Then
                If Not silent Then MyMsgBoxM.MyMsgBox(LNG("msg_01"), MsgBoxStyle.Critical, LNG("Error"))
                Return False
            End If

            ' ✅ FILTR PODLE LICENCE
            If Not LicencePovolujeLogin(txtJmeno.Text) Then
                ' A login rejected by the licence clears all four inputs, unlike the other
                ' failures, which leave the form as it was typed.
                If Not silent Then MyMsgBoxM.MyMsgBox(LNG("msg_11"), MsgBoxStyle.Critical, LNG("Warning"))
                ' Nepovolený login
                txtJmeno.Text = ""
                txtHeslo.Text = ""
                txtTag.Text = ""
                txtPopis.Text = ""
                Return False
            End If

            ' The password is verified against Windows only when the machine is in a domain;
            ' outside a domain this step passes.
            If WindowsAuth.JeVDomene AndAlso Not WindowsAuth.OveritWindowsHeslo(txtJmeno.Text, txtHeslo.Text) Then
                If Not silent Then MyMsgBoxM.MyMsgBox(LNG("msg_01"), MsgBoxStyle.Critical, LNG("Warning"))
                Return False
            End If

        Catch ex As Exception
            ' Any exception counts as a failure and shows no message, even when silent is False.
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' For a Free licence, the user must confirm first. Confirming sets EndFree and saves it, so
    ''' BT_SaveLogin_Click refuses every later save on that tier. The new entry is then appended and
    ''' the whole list is saved.
    ''' </summary>
    Private Sub ZapisUdaju()

        If MyLicence.ko = Licence.LicenceList.Free Then
            If MyMsgBoxM.MyMsgBox(LNG("msg_12"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, LNG("Warning")) = MsgBoxResult.No Then
                Exit Sub
            End If
            MyLicence.EndFree = True
            SaveLicenceList()
            Call NastavDGVdata()
            ResizeDGV(DGV)
        End If
        Dim pos As New LoginList
        pos.Login = txtJmeno.Text
        pos.Pass = txtHeslo.Text
        ' Only the first 14 characters are kept, so a 16-character tag such as 0123456789ABCDEF is
        ' stored as 0123456789ABCD.
        pos.Tag = txtTag.Text.Substring(0, Math.Min(14, txtTag.Text.Length))
        pos.TagNote = txtPopis.Text
        pos.Created = Now()

        Hlavni.MyLogins.Add(pos)

        If SaveLoginList(MyLogins) Then
            Dim total As Integer = MyLogins.Count
            ' If the limit is not reached, or on a domain licence, login and password stay filled
            ' for the next tag. Otherwise all fields are cleared.
            If total < MyLicence.max_tag OrElse MyLicence.domain_licence Then
                txtTag.Text = ""
                ' In VB + binds tighter than &, so login novak with 2 saved entries gives the note
                ' nov_3.
                txtPopis.Text = Strings.Left(txtJmeno.Text, 3) & "_" & MyLogins.Count + 1
            Else
                txtJmeno.Text = ""
                txtHeslo.Text = ""
                txtTag.Text = ""
                txtPopis.Text = ""

            End If
            ' Aktualizace DataGridView
            NastavDGVdata()
            ResizeDGV(DGV)
            MyMsgBoxM.MyMsgBox(LNG("msg_14"), MsgBoxStyle.Information, LNG("Saved"))
        Else
            MyMsgBoxM.MyMsgBox(LNG("msg_05"), MsgBoxStyle.Critical, LNG("Error"))
        End If

    End Sub

    ''' <summary>
    ''' Sets the typed password on every entry whose login equals the trimmed name, ignoring case;
    ''' the password itself is taken untrimmed. Entries are changed in memory before saving, so a
    ''' failed save leaves the new passwords in the in-memory list.
    ''' </summary>
    Private Sub UpravHeslaPodleLoginu()
        Dim jmeno As String = txtJmeno.Text.Trim()
        Dim noveHeslo As String = txtHeslo.Text

        If jmeno = "" Then
            MyMsgBoxM.MyMsgBox(LNG("msg_53"), MsgBoxStyle.Exclamation, LNG("Error"))
            Return
        End If

        Dim pocet As Integer = 0
        For Each pos As LoginList In MyLogins
            If String.Equals(pos.Login, jmeno, StringComparison.OrdinalIgnoreCase) Then
                pos.Pass = noveHeslo
                pocet += 1
            End If
        Next

        If pocet = 0 Then
            MyMsgBoxM.MyMsgBox(LNG("msg_54"), MsgBoxStyle.Information, LNG("Info"))
            Return
        End If

        If SaveLoginList(MyLogins) Then
            ' msg_55 receives the number of changed entries as its first format argument.
            MyMsgBoxM.MyMsgBox(String.Format(LNG("msg_55"), pocet), MsgBoxStyle.Information, LNG("Hotovo"))
            Return
        End If

        MyMsgBoxM.MyMsgBox(LNG("msg_56"), MsgBoxStyle.Critical, LNG("Chyba"))
    End Sub

    ' ROZCESTNÍK
    Private Sub BT_change_pass_Click(sender As Object, e As EventArgs) Handles BTchangePass.Click
        UpravHeslaPodleLoginu()
    End Sub

    Private Sub BT_SaveLogin_Click(sender As Object, e As EventArgs) Handles BT_SaveLogin.Click


        ' This guard only applies after the Free tier has been used once by ZapisUdaju.
        If MyLicence.ko = Licence.LicenceList.Free AndAlso MyLicence.EndFree Then
            MyMsgBoxM.MyMsgBox(LNG("msg_09"), MsgBoxStyle.Exclamation, LNG("Warning"))
            Return
        End If

        ' The Finally below unlocks the button again even when validation exits early.
        UIlock(sender, True) ' Uzamkne UI

        Try
            If Not KontrolaUdaju() Then Exit Sub

            ZapisUdaju()
        Finally
            UIlock(sender, False) ' Vždy odemkne
        End Try
    End Sub

    ''' <summary>
    ''' Locking disables the control and shows a wait cursor on it and on the form. Clearing
    ''' ActiveControl moves focus off the control that is being disabled.
    ''' </summary>
    Private Sub UIlock(ctrl As Control, status As Boolean)
        ctrl.Enabled = Not status
        ctrl.UseWaitCursor = status
        Me.UseWaitCursor = status
        If status Then Me.ActiveControl = Nothing
    End Sub

    Private Sub pnClose_Click(sender As Object, e As EventArgs) Handles pnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The close panel swaps images: 01 normal, 02 hover, 03 while the left button is held, and
    ''' back to 02 on release.
    ''' </summary>
    Private Sub pnClose_MouseEnter(sender As Object, e As EventArgs) Handles pnClose.MouseEnter
        pnClose.BackgroundImage = WTE_T_02
    End Sub

    Private Sub pnClose_MouseLeave(sender As Object, e As EventArgs) Handles pnClose.MouseLeave
        pnClose.BackgroundImage = WTE_T_01
    End Sub

    Private Sub pnClose_MouseDown(sender As Object, e As MouseEventArgs) Handles pnClose.MouseDown
        If e.Button = MouseButtons.Left Then
            pnClose.BackgroundImage = WTE_T_03
        End If
    End Sub

    Private Sub pnClose_MouseUp(sender As Object, e As MouseEventArgs) Handles pnClose.MouseUp
        If e.Button = MouseButtons.Left Then
            pnClose.BackgroundImage = WTE_T_02
        End If
    End Sub

    ''' <summary>
    ''' Opens a capture window for a single tag from the first detected reader. RfidTimeout closes
    ''' the port if no data arrives, and OnDataReceived closes it after a value is read.
    ''' </summary>
    Private Sub btRfid_Click(sender As Object, e As EventArgs) Handles btRfid.Click
        Dim readers = RFID.DetectReaders()
        If readers.Count = 0 Then
            MyMsgBoxM.MyMsgBox(LNG("msg_06"), MsgBoxStyle.Critical, "Error")
            Return
        End If

        ActiveReader = readers(0) ' vybere první dostupný
        Try

            ' A port left open by an earlier click is closed before a new SerialPort is created
            ' for the reader.
            If SP IsNot Nothing AndAlso SP.IsOpen Then SP.Close()

            SP = New SerialPort(ActiveReader.Port, 9600, Parity.None, 8, StopBits.One) With {
                .Handshake = Handshake.None,
                .Encoding = Encoding.ASCII,
                .ReadTimeout = 2000,
                .WriteTimeout = 2000
            }

            SP.Open()
            SP.DiscardInBuffer()
            SP.DiscardOutBuffer()

            ' The handler is attached to the new SerialPort object, so each capture has exactly
            ' one handler on its own port.
            AddHandler SP.DataReceived, AddressOf OnDataReceived
            ReaderReady.Visible = True
            txtTag.Text = ""
            ' Stopping before Start restarts the countdown from its full interval instead of
            ' continuing an earlier one.
            RfidTimeout.Stop()
            RfidTimeout.Start()

        Catch ex As Exception
            MyMsgBoxM.MyMsgBox(LNG("msg_07") & ex.Message, MsgBoxStyle.Critical, "WinTagEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Acts as a one-shot timeout: it detaches the handler, closes the port and hides the ready
    ''' indicator. SP itself is left non-Nothing here.
    ''' </summary>
    Private Sub RfidTimeout_Tick(sender As Object, e As EventArgs) Handles RfidTimeout.Tick
        RfidTimeout.Stop()
        If SP IsNot Nothing AndAlso SP.IsOpen Then
            RemoveHandler SP.DataReceived, AddressOf OnDataReceived
            SP.Close()
        End If
        ReaderReady.Visible = False
    End Sub

    ''' <summary>
    ''' SerialPort raises DataReceived on a worker thread, so the result leaves only through the
    ''' DataReceived event. The timeout is stopped first so it cannot close the port during parsing.
    ''' </summary>
    Private Sub OnDataReceived(sender As Object, e As SerialDataReceivedEventArgs)
        RfidTimeout.Stop()
        Try
            If SP Is Nothing OrElse Not SP.IsOpen Then Exit Sub

            Select Case ActiveReader.Typ

                Case RFID.RFIDReader.ReaderType.FTDI, RFID.RFIDReader.ReaderType.Prolific
                    ' ✨ jednotný FTDI / Prolific čtecí blok
                    Dim total As Integer = 11
                    Dim buffer(total - 1) As Byte
                    Dim offset As Integer = 0
                    Dim toRead As Integer = total

                    Do
                        Dim bytesRead As Integer = SP.Read(buffer, offset, toRead)
                        If bytesRead <= 0 Then Exit Do
                        offset += bytesRead
                        toRead -= bytesRead
                    Loop While toRead > 0

                    Dim hex As String = ""
                    For Each b As Byte In buffer
                        hex &= Chr(b)
                    Next

                    ' Removes CR, LF, STX and NUL bytes, so each framing byte shortens the result.
                    ' For example, an 11-byte frame with one STX and two line-end bytes leaves 8
                    ' characters.
                    hex = Replace(hex, vbCrLf, "")
                    hex = Replace(hex, vbCr, "")
                    hex = Replace(hex, vbLf, "")
                    hex = Replace(hex, Chr(2), "")
                    hex = Replace(hex, vbNullChar, "")

                    RaiseEvent DataReceived(hex)
                    SafeClosePort()

                Case RFID.RFIDReader.ReaderType.Elatec
                    ' Takes whatever is already buffered. The port is closed even when that chunk
                    ' is empty, which ends the capture without a value.
                    Dim data As String = SP.ReadExisting()

                    If Not String.IsNullOrEmpty(data) Then
                        RaiseEvent DataReceived(data.Trim())
                    End If

                    SafeClosePort()

                Case RFID.RFIDReader.ReaderType.Microchip

                    Dim data As String = SP.ReadExisting()
                    ' Cutting to 11 characters happens before the control characters are removed,
                    ' so the cleaned value can be shorter than 11.
                    data = Strings.Left(data, 11) ' odstrani prebytecne nuly

                    If Not String.IsNullOrWhiteSpace(data) Then
                        ' cisteni
                        data = Replace(data, vbCrLf, "")
                        data = Replace(data, vbCr, "")
                        data = Replace(data, vbLf, "")
                        data = Replace(data, Chr(2), "")
                        data = Replace(data, vbNullChar, "")

                        Dim aktualniCas As DateTime = DateTime.Now

                        ' lastValue and lastReadTime persist across captures. With a cooldown of
                        ' 1000 ms, the same tag read 400 ms after the previous one is ignored, and
                        ' Exit Select skips SafeClosePort, so the port stays open for another
                        ' read.
                        If data = lastValue AndAlso (aktualniCas - lastReadTime).TotalMilliseconds < ReadCooldownMs Then
                            ' ignoruj duplicitni cteni 
                            Exit Select
                        End If

                        lastValue = data
                        lastReadTime = aktualniCas

                        RaiseEvent DataReceived(data)
                        SafeClosePort()
                    End If

            End Select

        Catch ex As Exception
            ' Any failure, including a read timeout, closes the port silently and raises no value.
            SafeClosePort()
        End Try
    End Sub

    ''' <summary>
    ''' Strips CR and spaces, then writes the tag on the UI thread. Invoke is synchronous, so the
    ''' serial thread waits until the textbox is updated.
    ''' </summary>
    Public Sub frmHlavni_DataReceived(data As String) Handles Me.DataReceived
        data = Replace(data, vbCr, "").Trim
        ' Invoke vždy na GUI thread (WinForms form)
        If Me.InvokeRequired Then
            Me.Invoke(Sub()
                          txtTag.Text = data
                          ReaderReady.Visible = False
                      End Sub)
        Else
            txtTag.Text = data
            ReaderReady.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Closes and disposes the port, swallowing errors, and always sets SP to Nothing. Later IsNot
    ''' Nothing checks therefore treat the capture as finished.
    ''' </summary>
    Private Sub SafeClosePort()
        Try
            If SP IsNot Nothing Then
                If SP.IsOpen Then SP.Close()
                SP.Dispose()
            End If
        Catch
        Finally
            SP = Nothing
        End Try
    End Sub

    ' INFO O LICENCI

    Private Sub btLicencePrice_Click(sender As Object, e As EventArgs) Handles btLicencePrice.Click
        ' Lists licence tiers 1 through 4, so LicencePrice must hold entries at those indices;
        ' index 0 is never read.
        Dim sb As New StringBuilder

        ' LicencePrice
        If MyLicence.LicencePrice Is Nothing Then
            MyMsgBoxM.MyMsgBox(LNG("msg_40"), MsgBoxStyle.Critical, "WinTagEnter")
            Exit Sub
        End If

        For ko = 1 To 4
            sb.AppendLine(MyLicence.LicencePrice(ko).nazev & ": " & MyLicence.LicencePrice(ko).price & " CZK")
        Next
        sb.AppendLine(LNG("msg_35"))
        MyMsgBoxM.MyMsgBox(sb.ToString, MsgBoxStyle.Information, LNG("btLicencePrice"))
    End Sub


    Private Sub btLicenceInfo_Click(sender As Object, e As EventArgs) Handles btLicenceInfo.Click
        If MyLicence Is Nothing Then
            MyMsgBoxM.MyMsgBox(LNG("msg_41"), MsgBoxStyle.Critical, LNG("i_licence"))
            Exit Sub
        End If
        Dim sb As New StringBuilder
        ' Shows at most the first 25 characters followed by *****. A 40-character id shows 25
        ' characters plus the mask, a 10-character id shows all 10 plus the mask, and an empty id
        ' shows unknown.
        Dim idComputer As String = If(String.IsNullOrEmpty(MyLicence.id_computer), "unknown", MyLicence.id_computer.Substring(0, Math.Min(25, MyLicence.id_computer.Length)) & "*****")

        sb.AppendLine(String.Format(LNG("info_1"), MyLicence.email))
        sb.AppendLine(String.Format(LNG("info_2"), MyLicence.ko.ToString))
        sb.AppendLine(String.Format(LNG("info_3"), MyLicence.max_login.ToString()))
        sb.AppendLine(String.Format(LNG("info_4"), MyLicence.max_pc.ToString()))
        sb.AppendLine(String.Format(LNG("info_5"), MyLicence.max_tag.ToString()))
        sb.AppendLine(String.Format(LNG("info_6"), idComputer))

        MyMsgBoxM.MyMsgBox(sb.ToString, MsgBoxStyle.Information, LNG("i_licence"))
    End Sub

    ''' <summary>
    ''' Pages forward through licence boxes, stopping at page 3; Button2 goes back, stopping at page
    ''' 1.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If Not PageLicence >= 3 Then
            PageLicence += 1
            NastavLicenceBox()
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Not PageLicence <= 1 Then
            PageLicence -= 1
            NastavLicenceBox()
        End If
    End Sub

    ''' <summary>
    ''' Page 1 shows boxes 1 and 2. Page 2 moves boxes 3 and 4 onto the positions of boxes 1 and 2,
    ''' which keep their locations while hidden. Page 3 shows only box 5 at box 1's position. Any
    ''' other page value changes nothing.
    ''' </summary>
    Private Sub NastavLicenceBox()
        Select Case (PageLicence)
            Case 1 ' stránka 1 ( "Free", "Start", "Basic", "Profi")
                licence_box_3.Visible = False
                licence_box_1.Visible = True

                licence_box_4.Visible = False
                licence_box_2.Visible = True

                licence_box_5.Visible = False

            Case 2
                licence_box_3.Location = licence_box_1.Location
                licence_box_3.Visible = True
                licence_box_1.Visible = False

                licence_box_4.Location = licence_box_2.Location
                licence_box_4.Visible = True
                licence_box_2.Visible = False

                licence_box_5.Visible = False
            Case 3

                licence_box_5.Location = licence_box_1.Location
                licence_box_3.Visible = False
                licence_box_1.Visible = False

                licence_box_4.Visible = False
                licence_box_2.Visible = False


                licence_box_5.Visible = True

        End Select
    End Sub

    ''' <summary>
    ''' Depth-first search that checks each child before descending into it, so the first match in
    ''' that order wins. The parent itself is never compared, and Nothing is returned when no
    ''' control has the name.
    ''' </summary>
    Private Function FindControlRecursive(parent As Control, name As String) As Control
        For Each ctrl As Control In parent.Controls
            If ctrl.Name = name Then
                Return ctrl
            End If
            Dim found = FindControlRecursive(ctrl, name)
            If found IsNot Nothing Then
                Return found
            End If
        Next
        Return Nothing
    End Function

    ' řádky klicknutí

    Private Sub DGV_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellContentClick
        ' Row index -1 means the header was clicked.
        If e.RowIndex < 0 Then Exit Sub ' kliknutí na hlavičku

        If DGV.Columns(e.ColumnIndex).Name = "ColDelete" Then
            ' The bound item must be a LoginList; its TagNote names the entry in the confirmation
            ' text.
            Dim login As LoginList = DGV.Rows(e.RowIndex).DataBoundItem
            Dim res As MsgBoxResult = MyMsgBoxM.MyMsgBox(String.Format(LNG("msg_27"), login.TagNote), vbQuestion + vbYesNo, "WinTagEnter")
            If res = vbYes Then
                MyLogins.Remove(login)
                ' Refreshing the CurrencyManager makes the bound grid drop the removed row before
                ' the list is saved and rebound.
                CType(Me.DGV.BindingContext(MyLogins), CurrencyManager).Refresh()
                SaveLoginList(MyLogins)
                NastavDGVdata()
            End If
        End If

    End Sub
    Private Sub DGV_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        If e.RowIndex >= 0 Then
            ' If(domain_licence, False) treats a missing value as False. Without a domain licence,
            ' double-click copying is refused once the grid has max_tag rows.
            If (Not If(MyLicence.domain_licence, False)) AndAlso (DGV.Rows.Count >= MyLicence.max_tag) Then
                Exit Sub
            End If
            Dim selectedLogin As LoginList = DGV.Rows(e.RowIndex).DataBoundItem

            txtJmeno.Text = selectedLogin.Login
            txtHeslo.Text = selectedLogin.Pass
            ' The row count is appended to the note, so note nov_2 in a grid of 3 rows becomes
            ' nov_2_3.
            txtPopis.Text = selectedLogin.TagNote & "_" & DGV.Rows.Count
            TabPage2.ActivateTab()
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Shows frmEmail modally. When it reports success, the licence settings are reapplied to the
    ''' form and the grids are rebuilt; any exception is swallowed.
    ''' </summary>
    Private Sub btLicenceReload_Click(sender As Object, e As EventArgs) Handles btLicenceReload.Click

        Dim frm As New frmEmail
        frm.ShowDialog()
        Try

            If frm._return Then
                Call NastavFormPodleLicence()
                MyMsgBoxM.MyMsgBox(String.Format(LNG("msg_22"), MyLicence.ko.ToString()), MsgBoxStyle.Information, "WinTagEnter")
                Call NastavDGVdata()
            End If


        Catch ex As Exception

        Finally
            UIlock(btLicenceReload, False)
        End Try
    End Sub


    ''' <summary>
    ''' Both language items share this handler. sender is read late-bound: its checked state decides
    ''' whether to switch, and its tag is passed to PrepnoutJazyk. The grids are rebuilt so their
    ''' headers are translated again.
    ''' </summary>
    Private Sub lng_cz_MouseClick(sender As Object, e As MouseEventArgs) Handles lng_cz.MouseClick, lng_en.MouseClick
        If sender.checked = True Then
            PrepnoutJazyk(sender.tag)
            NastavDGVdata()
        End If
    End Sub

    Private Sub EnableDoubleBuffer(ByVal p As Panel)
        ' DoubleBuffered is a protected member of Control, so it is set through reflection with
        ' non-public instance binding flags.
        p.GetType().GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(p, True, Nothing)
    End Sub

End Class
