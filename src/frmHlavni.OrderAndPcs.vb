' Handles three licence flows on the main form: ordering a licence from a product box, signing in
' with an emailed code to list registered computers, and retiring a computer from that list.
' Handlers lock their button with UIlock around an awaited DTB call and unlock it in a Finally
' block. When an email is accepted, it is stored in MyLicence and saved with SaveLicenceList.
' Sign-in runs in order: sending the code enables Login_login, that click loads MyPcs into the
' grid, and the grid's delete column acts on those rows.
Imports System.IO.Ports
Imports System.Net.Http
Imports System.Net.Mail
Imports System.Text.Json

Partial Public Class frmHlavni
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the product's box by name under Panel3, then reads its email_ and sendcode_ children
    ''' by the same id suffix.
    ''' </summary>
    Private Async Function UniversalCreateOrder(id_product As Integer) As Task(Of VerifyResponse)
        Dim prodcontrol = FindControlRecursive(Panel3, "licence_box_" & id_product)

        Dim EmailTextBox As TextBox = prodcontrol.Controls("email_" & id_product)
        Dim SendButton As Button = prodcontrol.Controls("sendcode_" & id_product)

        UIlock(SendButton, True)
        Dim result = Await DTB.CreateOrder(EmailTextBox.Text)
        Try
            ' Only ok, already_ordered and free_licence_created keep the typed email. For example,
            ' "expired" returns the server response unchanged and saves nothing, while an unlisted
            ' status such as "pending" becomes "critical error".
            Select Case result.status
                Case "ok"
                    MyLicence.email = EmailTextBox.Text
                    SaveLicenceList()
                    Return result
                Case "already_ordered"
                    MyLicence.email = EmailTextBox.Text
                    SaveLicenceList()
                    Return result
                Case "free_licence_created"
                    MyLicence.email = EmailTextBox.Text
                    SaveLicenceList()
                    Return result
                Case "missing_email"
                    Return result
                Case "invalid"
                    Return result
                Case "expired"
                    Return result
                Case "order_insert_failed"
                    Return result
                Case "vs_generation_failed"
                    Return result
                Case "create_licence_failed"
                    Return result
                Case Else
                    Return New VerifyResponse With {.status = "critical error"}
            End Select
        Catch ex As Exception
            Return New VerifyResponse With {.status = "critical error"}
        Finally
            UIlock(SendButton, False)
        End Try
    End Function

    Private Async Sub DGVpc_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVpc.CellContentClick
        ' Clicks on the header row come with RowIndex -1, so they are ignored.
        If e.RowIndex < 0 Then Exit Sub
        If DGVpc.Columns(e.ColumnIndex).Name = "ColDelete" Then
            Dim place As PcItem = DGVpc.Rows(e.RowIndex).DataBoundItem
            If MyMsgBoxM.MyMsgBox(LNG("msg_25"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "WinTagEnter") = MsgBoxResult.Yes Then
                ' The code and email are taken from the login fields, which hold what was used to
                ' fill the grid.
                Dim delok As Boolean = Await DTB.RetirePcByToken(Login_kode.Text, Login_email.Text, place.id_pc)
                If delok Then
                    ' Removes every entry with that id_pc, then refreshes the CurrencyManager so
                    ' the grid drops the row before NastavDGVdata runs.
                    MyPcs.RemoveAll(Function(x As PcItem) x.id_pc = place.id_pc)
                    CType(Me.DGVpc.BindingContext(MyPcs), CurrencyManager).Refresh()
                    ' If the retired computer is this one, the licence drops to None, the form is
                    ' reset to match, and saved logins are wiped.
                    If place.id_pc = MyLicence.id_computer Then
                        MyLicence.ko = Licence.LicenceList.None
                        SaveLicenceList()
                        NastavFormPodleLicence()
                        MyLogins.Clear()
                        SaveLoginList(MyLogins)
                    End If
                    NastavDGVdata()
                    MyMsgBoxM.MyMsgBox(LNG("msg_26"), MsgBoxStyle.Information, "WinTagEnter")
                Else
                    MyMsgBoxM.MyMsgBox(String.Format(LNG("msg_error"), "fm010"), MsgBoxStyle.Critical, "Error")
                End If
            End If
        End If

    End Sub

    Private Delegate Sub DataReceivedEventHandler(data As String)
    Private Async Sub Login_send_email_Click(sender As Object, e As EventArgs) Handles sendcode_5.Click
        ' The email field is disabled once a code has been sent, so repeated clicks do nothing
        ' until a failed login re-enables it.
        If Not Login_email.Enabled Then Exit Sub

        If Not IsValidEmail(Login_email.Text) Then
            MyMsgBoxM.MyMsgBox(LNG("msg_16"), MsgBoxStyle.Critical, LNG("Warning"))
            Exit Sub
        End If
        UIlock(sender, True)

        Try
            Dim sendok = Await DTB.SendPcTokenEmail(Login_email.Text, MyLicence.id_computer)

            If Not sendok Then
                MyMsgBoxM.MyMsgBox(LNG("msg_28"), MsgBoxStyle.Critical, "WinTagEnter")
            Else
                ' Freezing the email here keeps the address that received the code identical to
                ' the one Login_login sends.
                Login_email.Enabled = False
                sendcode_5.Enabled = False
                Login_login.Enabled = True
            End If
        Catch ex As Exception

        Finally
            UIlock(sender, False)
        End Try
    End Sub

    Private Async Sub Login_login_Click(sender As Object, e As EventArgs) Handles Login_login.Click
        If Not Login_kode.Enabled Then Exit Sub
        UIlock(sender, True)
        Try
            Dim pcs = Await DTB.GetPcListByToken(Login_kode.Text, Login_email.Text)

            ' Nothing means the lookup failed, so the email and code are cleared and code sending
            ' is re-enabled to start over.
            If pcs Is Nothing Then
                MyMsgBoxM.MyMsgBox(LNG("msg_28"), MsgBoxStyle.Exclamation, LNG("Error"))
                Login_email.Enabled = True
                sendcode_5.Enabled = True
                Login_kode.Text = ""
                Login_email.Text = ""

            ElseIf pcs.Count = 0 Then
                MyMsgBoxM.MyMsgBox(LNG("msg_30"), MsgBoxStyle.Exclamation, LNG("Error"))
                ' An empty list still stores the email on the licence before the fields are reset.
                MyLicence.email = Login_email.Text
                SaveLicenceList()
                Login_email.Enabled = True
                sendcode_5.Enabled = True
                Login_kode.Text = ""
                Login_email.Text = ""

            Else
                ' A successful login disables every login control, so the list cannot be reloaded
                ' from this panel.
                Login_email.Enabled = False
                sendcode_5.Enabled = False
                Login_login.Enabled = False
                Login_kode.Enabled = False

                MyPcs = pcs
                NastavDGVdata()
                MyLicence.email = Login_email.Text
                SaveLicenceList()
            End If
        Catch ex As Exception
        Finally
            UIlock(sender, False)
        End Try

    End Sub

End Class
