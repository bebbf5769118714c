' Draws a themed message box. MyMsgBox sets _text, _style and _nadpis before ShowDialog. Load then
' picks the background and text brush for the theme, derives the icon and the button set from
' _style, and lays out the buttons. Paint draws the title, text and icon into fixed rectangles.
' Each button's Tag holds its MsgBoxResult. One shared click handler copies that Tag into _return
' and closes the form, and the caller reads _return afterwards.
Imports System.Net.Mail
Imports System.Security

Public Class frmMyMsgbox
    Public Property _style As MsgBoxStyle
    ''' <summary>
    ''' Stays Abort unless a clicked control with a non-null Tag overwrites it in Button_Click.
    ''' </summary>
    Public Property _return As MsgBoxResult = MsgBoxResult.Abort
    Public Property _nadpis As String = "Nadpis msgboxu"
    Public Property _text As String = ""
    '''''''''''''''
    Private rect_nadpis As New Rectangle
    Private rect_image As New Rectangle
    Private rect_text As New Rectangle

    ''' <summary>
    ''' Buttons are created once per form, and ApplyButtons adds the ones a style needs to
    ''' pnButtons. The Tag is the value handed back to the caller.
    ''' </summary>
    Private bt_ok As New Button With {.Tag = MsgBoxResult.Ok, .Text = "OK"}
    Private bt_cancel As New Button With {.Tag = MsgBoxResult.Cancel, .Text = "Cancel"}
    Private bt_yes As New Button With {.Tag = MsgBoxResult.Yes, .Text = "Ano"}
    Private bt_no As New Button With {.Tag = MsgBoxResult.No, .Text = "Ne"}
    Private bt_abort As New Button With {.Tag = MsgBoxResult.Abort, .Text = "Abort"}
    Private bt_retry As New Button With {.Tag = MsgBoxResult.Retry, .Text = "Retry"}
    Private bt_ignore As New Button With {.Tag = MsgBoxResult.Ignore, .Text = "Ignore"}


    Private _icon As Image
    ''' <summary>
    ''' Assigned in Load, for the Blue and Light themes, and used by Paint for the message text.
    ''' </summary>
    Private brush As SolidBrush
    Public Sub New()

        ' Toto volání je vyžadováno návrhářem.
        InitializeComponent()

        ' Přidat libovolnou inicializaci po volání InitializeComponent().

        '-------------------------------------
        AddHandler pnClose.Click, AddressOf Button_Click
        ' All buttons and the close panel share Button_Click, which reads the result from the
        ' sender's Tag.
        AddHandler bt_ok.Click, AddressOf Button_Click
        AddHandler Me.bt_cancel.Click, AddressOf Button_Click
        AddHandler bt_yes.Click, AddressOf Button_Click
        AddHandler bt_no.Click, AddressOf Button_Click
        AddHandler bt_abort.Click, AddressOf Button_Click
        AddHandler bt_retry.Click, AddressOf Button_Click
        AddHandler bt_ignore.Click, AddressOf Button_Click
    End Sub

    Private Sub ME_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '--------------------
        'selectlayout
        Dim bg As Image = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_06 'default
        ' bg starts as WTE_06. Blue keeps it with white text, and Light switches to WTE_16 with
        ' black text.
        Select Case MyGraphics.MyActiveLayout.Theme
            Case LayoutTheme.Blue
                bg = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_06
                brush = New SolidBrush(Color.White)
            Case LayoutTheme.Light
                bg = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_16
                brush = New SolidBrush(Color.Black)
        End Select
        Me.BackgroundImage = bg
        '------------

        'MSG rectangles
        rect_nadpis = New Rectangle(50, 18, 350, 30)
        ' The icon sits left of the title at 18,15, and the message block starts below the title
        ' at y 48, 365 px wide.
        rect_image = New Rectangle(18, 15, 25, 25)
        rect_text = New Rectangle(20, 48, 365, 100)

        'icon
        ApplyIcon()
        'button
        ApplyButtons()

        MyGraphics.ApplyStyle(Me)
    End Sub
    Private Sub ME_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        Dim gfx = e.Graphics

        ' The title font and brush are created and disposed on every paint. The message uses the
        ' form's Font and the theme brush instead.
        Using titleFont As New Font("Segoe UI", 10, FontStyle.Bold), titleBrush As New SolidBrush(Color.FromArgb(29, 135, 178))
            gfx.DrawString(_nadpis, titleFont, titleBrush, rect_nadpis)
        End Using

        gfx.DrawString(Me._text, Me.Font, brush, rect_text)

        ' With no icon bit in _style, _icon stays Nothing and only text is drawn.
        If Me._icon IsNot Nothing Then
            gfx.DrawImage(_icon, rect_image)
        End If
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'buttons
    Private Sub Button_Click(sender As Object, e As EventArgs)
        ' The sender can be a Button or the close Panel, and both carry their result in Tag.
        Dim bt As Button = TryCast(sender, Button)
        Dim Pn As Panel = TryCast(sender, Panel)
        Dim result As Object = Nothing
        If bt IsNot Nothing Then
            result = bt.Tag
        ElseIf Pn IsNot Nothing Then
            result = Pn.Tag
        End If

        ' A sender with no Tag leaves the form open and _return unchanged.
        If result IsNot Nothing Then
            Me._return = CType(result, MsgBoxResult)
            Me.Close()
        End If
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'icon
    Private Sub ApplyIcon()
        ' The mask keeps bits 16, 32 and 64. Exclamation (48) is 16 plus 32, so it survives
        ' intact. For example, Critical Or YesNo (20) masks to 16 and shows the error icon, and
        ' Exclamation Or OkCancel (49) masks to 48 and shows the warning icon.
        Dim iconStyle As MsgBoxStyle = Me._style And (MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.Information)
        If iconStyle = MsgBoxStyle.Critical Then
            _icon = SystemIcons.Error.ToBitmap
        ElseIf iconStyle = MsgBoxStyle.Information Then
            _icon = SystemIcons.Information.ToBitmap
        ElseIf iconStyle = MsgBoxStyle.Exclamation Then
            _icon = SystemIcons.Warning.ToBitmap
        ElseIf iconStyle = MsgBoxStyle.Question Then
            _icon = SystemIcons.Question.ToBitmap
        End If
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'buttons
    Private Sub ApplyButtons()
        ' Clearing first ensures only one button set ends up in the panel.
        pnButtons.Controls.Clear()

        ' The mask keeps the low three bits, so YesNoCancel (3) and RetryCancel (5) also pass
        ' through unchanged. For example, Question Or YesNoCancel (35) becomes 3 and shows Yes, No
        ' and Cancel.
        Dim buttonStyle As MsgBoxStyle = Me._style And (MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.YesNo)
        If buttonStyle = MsgBoxStyle.OkCancel Then
            AddButtons(bt_ok, bt_cancel)
        ElseIf buttonStyle = MsgBoxStyle.YesNoCancel Then
            AddButtons(bt_yes, bt_no, bt_cancel)
        ElseIf buttonStyle = MsgBoxStyle.YesNo Then
            AddButtons(bt_yes, bt_no)
        ElseIf buttonStyle = MsgBoxStyle.RetryCancel Then
            AddButtons(bt_retry, bt_cancel)
        ElseIf buttonStyle = MsgBoxStyle.AbortRetryIgnore Then
            AddButtons(bt_abort, bt_retry, bt_ignore)
        ElseIf (Me._style And MsgBoxStyle.ApplicationModal) = 0 Then
            AddButtons(bt_ok)
        Else
            AddButtons(bt_ok)
        End If
    End Sub


    Private Sub AddButtons(ParamArray btns() As Button)
        For Each b In btns
            Me.pnButtons.Controls.Add(b)
        Next
        ' Layout runs after all buttons are added because each position depends on the full
        ' Controls order.
        LayoutButtons()
    End Sub

    Private Sub LayoutButtons()
        ' Buttons go right to left in Controls order with 10 px gaps; in the 320 px panel the
        ' first lands at x 210, the second at x 110, the third at x 10.
        Dim x As Integer = pnButtons.Width - 10
        For Each b As Button In pnButtons.Controls
            ' The size is set before x is moved, so the step uses the fixed 90 px width rather
            ' than the button's default width.
            b.Size = New Size(90, 32)
            x -= b.Width + 10
            b.Location = New Point(x, 10)
        Next
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub pnClose_MouseEnter(sender As Object, e As EventArgs) Handles pnClose.MouseEnter
        ' Hover shows WTE_T_02, a left press shows WTE_T_03, release returns to the hover image,
        ' and leaving restores WTE_T_01.
        pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_02
    End Sub

    Private Sub pnClose_MouseLeave(sender As Object, e As EventArgs) Handles pnClose.MouseLeave
        pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_01
    End Sub

    Private Sub pnClose_MouseDown(sender As Object, e As MouseEventArgs) Handles pnClose.MouseDown
        If e.Button = MouseButtons.Left Then
            pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_03
        End If
    End Sub
    Private Sub pnClose_MouseUp(sender As Object, e As MouseEventArgs) Handles pnClose.MouseUp
        If e.Button = MouseButtons.Left Then
            pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_02
        End If
    End Sub

End Class
