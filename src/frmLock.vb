''' <summary>
''' Password dialog that compares the typed text with Hlavni.MyLicence.AppLockPassword and reports
''' the outcome through _return. Callers set _nadpis, _label and _button before ShowDialog. Load
''' then copies the label and button texts onto the controls and picks the background by theme, and
''' Paint draws the title. Confirming with the button or Enter sets ok or nok and closes the form.
''' Closing any other way leaves _return at its default value, canceled, because that member is 0.
''' </summary>
Public Class frmLock

    ''' <summary>
    ''' canceled must stay the first member so that an unset _return means the user backed out.
    ''' </summary>
    Public Enum myReturn
        canceled
        ok
        nok
    End Enum

    Private rect_nadpis As New Rectangle
    Private rect_image As New Rectangle
    Private rect_text As New Rectangle
    Private _icon As Image
    Private brush As SolidBrush

    Public Property _nadpis() As String
    Public Property _label() As String
    Public Property _button() As String
    Public Property _return() As myReturn


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler pnClose.Click, AddressOf Button_Click
    End Sub


    Private Sub ME_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim bg As Image = WinTagEnter.MyImage.MyImage.WTE_06

        ' If the theme is neither Blue nor Light, bg keeps its WTE_06 default and brush stays
        ' Nothing.
        Select Case MyGraphics.MyActiveLayout.Theme
            Case LayoutTheme.Blue
                bg = WinTagEnter.MyImage.MyImage.WTE_06

                brush = New SolidBrush(Color.White)
            Case LayoutTheme.Light
                bg = WinTagEnter.MyImage.MyImage.WTE_16

                brush = New SolidBrush(Color.Black)
        End Select


        BackgroundImage = bg
        ' The title occupies x 18, y 18, 350 wide and 30 high. ME_Paint draws _nadpis into this
        ' rectangle.
        rect_nadpis = New Rectangle(18, 18, 350, 30)

        ' Starts at y 48, which is 18 + 30, so this area sits directly below the title rectangle.
        rect_text = New Rectangle(20, 18 + 30, 365, 100)
        lbPass.Text = _label
        btAppUnLock.Text = _button

        MyGraphics.ApplyStyle(Me)
    End Sub


    Private Sub ME_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        With e.Graphics
            Using titleFont As New Font("Segoe UI", 10, FontStyle.Bold), titleBrush As New SolidBrush(Color.FromArgb(29, 135, 178))
                .DrawString(_nadpis, titleFont, titleBrush, rect_nadpis)
            End Using


            ' rect_image is never assigned here, so even a non-null icon would be drawn into an
            ' empty rectangle.
            If _icon IsNot Nothing Then .DrawImage(_icon, rect_image)

        End With
    End Sub


    ' Handle the clicking of each of the buttons
    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        Dim btnpanel As Panel = TryCast(sender, Panel)
        Dim ok As Object = Nothing

        ' Accepts either a Button or a Panel as the sender and ignores any other control. It
        ' closes the form only when the sender's Tag is set, and it does not change _return.
        If btn IsNot Nothing Then
            ok = btn.Tag
        Else
            If btnpanel Is Nothing Then Exit Sub
            ok = btnpanel.Tag
        End If
        If ok IsNot Nothing Then
            Me.Close()
        End If
    End Sub

    Private Sub ApplyIcon()

    End Sub

    Private Sub AddButtons(ByVal ParamArray btns As Button())
        For Each b As Button In btns
            AddHandler b.Click, AddressOf Button_Click
        Next
    End Sub

    Private Sub pnClose_MouseEnter(sender As Object, e As EventArgs) Handles pnClose.MouseEnter
        pnClose.BackgroundImage = WinTagEnter.MyImage.MyImage.WTE_T_02
    End Sub
    Private Sub pnClose_MouseLeave(sender As Object, e As EventArgs) Handles pnClose.MouseLeave
        pnClose.BackgroundImage = WinTagEnter.MyImage.MyImage.WTE_T_01
    End Sub

    Private Sub pnClose_MouseDown(sender As Object, e As MouseEventArgs) Handles pnClose.MouseDown


        If e.Button = MouseButtons.Left Then

            pnClose.BackgroundImage = WinTagEnter.MyImage.MyImage.WTE_T_03

        End If

    End Sub
    Private Sub pnClose_MouseUp(sender As Object, e As MouseEventArgs) Handles pnClose.MouseUp

        If e.Button = MouseButtons.Left Then

            pnClose.BackgroundImage = WinTagEnter.MyImage.MyImage.WTE_T_02

        End If

    End Sub

    Private Sub btAppUnLock_Click(sender As Object, e As EventArgs) Handles btAppUnLock.Click
        ' Any mismatch, including an empty box, gives nok rather than canceled.
        If TextBox1.Text = Hlavni.MyLicence.AppLockPassword Then
            _return = myReturn.ok
        Else
            _return = myReturn.nok
        End If
        Me.Close()

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Passing Nothing for the EventArgs is harmless, since btAppUnLock_Click never reads
            ' e.
            btAppUnLock_Click(Me, Nothing)
        End If
    End Sub

    Private Sub pnClose_Paint(sender As Object, e As PaintEventArgs) Handles pnClose.Paint

    End Sub

    Private Sub pnClose_MarginChanged(sender As Object, e As EventArgs) Handles pnClose.MarginChanged

    End Sub
End Class
