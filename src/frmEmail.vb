''' <summary>
''' A themed dialog that reloads the licence, either through a code sent by email or by the computer
''' itself. The email path has two steps. sendcode_Click checks the address and asks DTB to send a
''' token, and only on success enables LicenceLoad_1. That handler checks the entered code, stores
''' the email, saves and reloads the licence. LicenceLoad_2 reloads by computer directly, and both
''' reload handlers store the outcome in _return before closing, while the close panel and pnButtons
''' close the form through Button_Click without touching _return.
''' </summary>
Public Class frmEmail

    ''' <summary>
    ''' Drawn as the heading in ME_Paint; ME_Load replaces this initial value with the translated
    ''' text.
    ''' </summary>
    Public Property _nadpis As String = "Obnovení licence"

    ''' <summary>
    ''' Stays False unless a reload handler completes; an exception in either reload sets it False.
    ''' </summary>
    Public Property _return As Boolean
    ''' <summary>
    ''' Each button carries a MsgBoxResult in Tag, and Button_Click only closes the form for a
    ''' non-Nothing Tag.
    ''' </summary>
    Sub New()
        bt_ok = New Button() With {.Tag = MsgBoxResult.Ok}
        bt_ok.Text = Lang.LNG("Close")

        bt_cancel = New Button() With {.Tag = MsgBoxResult.Cancel}
        bt_cancel.Text = "Cancel"

        InitializeComponent()
        AddHandler pnClose.Click, AddressOf Button_Click
        AddHandler bt_ok.Click, AddressOf Button_Click
        AddHandler bt_cancel.Click, AddressOf Button_Click
    End Sub
    Dim rect_nadpis As New Rectangle()
    Dim rect_image As New Rectangle()
    Dim rect_text As New Rectangle()
    Private Sub ME_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Dim bg As Image = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_06
        ' Only the Blue and Light themes are handled; any other theme keeps WTE_06 and leaves
        ' brush unset.
        Select Case MyGraphics.MyActiveLayout.Theme
            Case LayoutTheme.Blue
                bg = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_06
                brush = New SolidBrush(Color.White)
            Case LayoutTheme.Light
                bg = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_16
                brush = New SolidBrush(Color.Black)
        End Select
        Me.BackgroundImage = bg


        ' Fixed pixel boxes read by ME_Paint: the title starts at (18,18) and the text box sits
        ' just below it at y 48.
        rect_nadpis = New Rectangle(18, 18, 350, 30)
        rect_text = New Rectangle(20, 48, 365, 100)


        Lang.ApplyLanguageToAllControls(Me)
        _nadpis = Lang.LNG("frmEmail")
        ' Runs after the language pass; it clears pnButtons and places only bt_ok.
        ApplyButtons()
        MyGraphics.ApplyStyle(Me)

    End Sub
    Private Sub ME_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        With e.Graphics
            ' Font and brush are created on each paint and disposed by Using; the heading colour
            ' is the same for every theme.
            Using titleFont As New Font("Segoe UI", 10, FontStyle.Bold), titleBrush As New SolidBrush(Color.FromArgb(29, 135, 178))
                .DrawString(_nadpis, titleFont, titleBrush, rect_nadpis)
            End Using
            If _icon IsNot Nothing Then .DrawImage(_icon, rect_image)
        End With
    End Sub
    ''' <summary>
    ''' A sender that is neither a Button nor a Panel is ignored, and one whose Tag is Nothing does
    ''' not close the form.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim bt_click As Button = TryCast(sender, Button)
        Dim bt_panel As Panel = TryCast(sender, Panel)
        Dim _tag As Object = Nothing
        If bt_click IsNot Nothing Then
            _tag = bt_click.Tag
        ElseIf bt_panel IsNot Nothing Then
            _tag = bt_panel.Tag
        Else
            Return
        End If
        If _tag IsNot Nothing Then
            Me.Close()
        End If
    End Sub
    Private bt_ok As Button
    Private bt_cancel As Button
    Dim _icon As Image
    Dim brush As SolidBrush
    Private Sub ApplyIcon()

    End Sub

    Private Sub ApplyButtons()
        pnButtons.Controls.Clear()
        AddButtons(bt_ok)
    End Sub
    Private Sub AddButtons(ParamArray btns() As Button)
        For Each btn As Button In btns
            AddHandler btn.Click, AddressOf Button_Click
            pnButtons.Controls.Add(btn)
        Next
        LayoutButtons()
    End Sub

    Private Sub LayoutButtons()
        ' Buttons are placed right to left. For a 400-wide panel, _x starts at 390, so the first
        ' button sits at x 290 and the second at 190, with a 10 px gap between them.
        Dim _x As Integer = (pnButtons.Width - 10)
        For Each btn As Button In pnButtons.Controls
            btn.Size = New Size(90, 32)
            _x -= btn.Width + 10
            btn.Location = New Point(_x, 10)
        Next
    End Sub
    ''' <summary>
    ''' Shows the hover image.
    ''' </summary>
    Private Sub pnClose_MouseEnter(sender As Object, e As EventArgs) Handles pnClose.MouseEnter
        pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_02
    End Sub
    Private Sub pnClose_MouseLeave(sender As Object, e As EventArgs) Handles pnClose.MouseLeave
        pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_01
    End Sub
    ''' <summary>
    ''' Shows the pressed image only for the left button.
    ''' </summary>
    Private Sub pnClose_MouseDown(sender As Object, e As MouseEventArgs) Handles pnClose.MouseDown
        If e.Button = MouseButtons.Left Then
            pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_03
        End If
    End Sub
    ''' <summary>
    ''' Returns to the hover image, since the pointer is still over the panel.
    ''' </summary>
    Private Sub pnClose_MouseUp(sender As Object, e As MouseEventArgs) Handles pnClose.MouseUp
        If e.Button = MouseButtons.Left Then
            pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_02
        End If
    End Sub

    Private Async Sub sendcode_Click(sender As Object, e As EventArgs) Handles sendcode.Click
        ' A send is refused while Login_email is disabled, which is how a successful send prevents
        ' another.
        If Login_email.Enabled Then
            If Not IsValidEmail(Login_email.Text) Then
                MyMsgBoxM.MyMsgBox(Lang.LNG("msg_16"), MsgBoxStyle.Critical, Lang.LNG("Warning"))
                Return
            End If
        Else
            Return
        End If

        Try
            ' On True the email field and send button lock and LicenceLoad_1 becomes usable; a
            ' False result or an exception leaves the controls unchanged.
            Dim result As Boolean = Await DTB.SendPcTokenEmail(Login_email.Text, MyLicence.id_computer)
            If Not result Then
                MyMsgBoxM.MyMsgBox(Lang.LNG("msg_28"), MsgBoxStyle.Critical, "WinTagEnter")
                Return
            Else
                Login_email.Enabled = False
                sendcode.Enabled = False
                LicenceLoad_1.Enabled = True
            End If


        Catch ex As Exception

        End Try


    End Sub

    Private Async Sub LicenceLoad_1_Click(sender As Object, e As EventArgs) Handles LicenceLoad_1.Click
        If Login_kode.Enabled Then
            ' sender is late-bound, so this disables whichever control raised the click; the
            ' Login_kode check ignores clicks once that field is disabled.
            sender.enabled = False
        Else
            Return
        End If
        Try
            Dim pcs As List(Of PcItem) = Await DTB.GetPcListByToken(Login_kode.Text, Login_email.Text)
            ' Only a Nothing list counts as failure; its items are not read here.
            If pcs Is Nothing Then
                MyMsgBoxM.MyMsgBox(Lang.LNG("msg_28"), MsgBoxStyle.Exclamation, Lang.LNG("Error"))
                Return
            End If
            ' The email is stored on MyLicence before SaveLicenceList and the reload run.
            MyLicence.email = Login_email.Text
            SaveLicenceList()
            _return = Await ReloadLicenceByEmailAsync()
            Me.Close()
            Return
        Catch ex As Exception
            _return = False
            Me.Close()
        End Try
    End Sub

    Private Async Sub LicenceLoad_2_Click(sender As Object, e As EventArgs) Handles LicenceLoad_2.Click
        ' Disabling the button first blocks repeat clicks while the reload is awaited.
        sender.enabled = False
        Try

            _return = Await ReloadLicenceByPCAsync()
            Me.Close()
            Return

        Catch ex As Exception
            _return = False
            Me.Close()
        End Try
    End Sub

End Class
