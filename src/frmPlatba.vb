' Shows a payment window for one product: on load it draws a QR payment code and fills in the
' details for a manual bank transfer, and it paints its own title and close button on a borderless
' form. The caller must set id_product, kupec_vs and kupec_info before the form loads, because
' Me_Load reads all three. id_product picks both the enum name used in the title and the Products
' entry used for the QR amount. Closing the form also closes frmFaktura and shows frmHlavni again.
Imports System.Drawing.Drawing2D
Imports QRCoder
Imports System.Globalization

Public Class frmPlatba
    ''' <summary>
    ''' Filled by the caller before the form is shown; kupec_email is not read anywhere in this
    ''' form.
    ''' </summary>
    Public id_product As Integer
    Public kupec_email As String
    Public kupec_vs As String
    Public kupec_info As VerifyResponse
    Dim kupec_licence As Licence.LicenceList = Nothing
    'Information for a seller
    Dim UcetCz As String = "1234567890/0100"
    Dim UcetIban As String = "CZ0001000000001234567890"

    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2

    Private Declare Sub ReleaseCapture Lib "user32.dll" ()
    Private Declare Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Releasing mouse capture and then posting a caption click makes Windows drag the window as if
    ''' its title bar were held, so dragging the top panel moves the form.
    ''' </summary>
    Private Sub pn_top_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pn_Top.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ReleaseCapture()
            SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub
    ''' <summary>
    ''' Maps a product id to its price in CZK and to the message text for the QR code; any id other
    ''' than 2, 3 or 4 makes the lookup in GenerateQrByProduct throw KeyNotFoundException.
    ''' </summary>
    Private Shared ReadOnly Products As New Dictionary(Of Integer, (Decimal, String, String)) From {
    {2, (99, "WinTagEnter Basic", "101")},
    {3, (490, "WinTagEnter Flex", "102")},
    {4, (490, "WinTagEnter Business", "103")}
}
    ''' <summary>
    ''' Composite format filled in Me_Load, where {0} is the account, {1} the variable symbol, {2}
    ''' the IBAN and {3} the amount.
    ''' </summary>
    Private Text_cz As String = vbCrLf & vbCrLf & "Pro ruční platbu použijte tyto údaje:" &
                                    vbCrLf & vbCrLf &
            "Číslo účtu: {0}" & vbCrLf &
            "IBAN: {2}" & vbCrLf &
            "Variabilní symbol: {1}" & vbCrLf &
            "Částka: {3}" & vbCrLf & vbCrLf &
            "Můžete použít QR platbu "
    Public Sub New()
        InitializeComponent()
        Me.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_03
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Casting the id to the enum gives its member name for the title, or just the number if
        ' the id has no member.
        kupec_licence = CType(id_product, Licence.LicenceList)
        Me.Text = String.Format(Lang.LNG("msg_31"), kupec_licence.ToString())

        PB_QR_1.BackgroundImage = GenerateQrByProduct(id_product)

        ' The amount is joined to the currency with no space, so a price of 490 shows as 490CZK.
        RtInfo.Text = String.Format(Text_cz, UcetCz, kupec_vs, UcetIban, kupec_info.price & "CZK")
    End Sub

    Private Function GenerateQrByProduct(productId As Integer) As Bitmap
        Dim product = Products(productId)

        ' Builds a Czech SPD payment string. The invariant culture keeps a dot as the decimal
        ' separator, so 99 becomes AM:99.00 even on a Czech system that would otherwise write
        ' 99,00.
        Dim paymentString As String =
        $"SPD*1.0*ACC:{UcetIban}*AM:{product.Item1.ToString("0.00", CultureInfo.InvariantCulture)}*CC:CZK*" &
        $"X-VS:{kupec_vs}*" &
        $"MSG:{product.Item2}"

        ' ECC level M lets the code survive about 15 percent damage; the generator, data and
        ' QRCode objects are disposed once the bitmap is made.
        Using qrGenerator As New QRCodeGenerator,
              qrCodeData As QRCodeData = qrGenerator.CreateQrCode(paymentString, QRCodeGenerator.ECCLevel.M),
              qrCode As New QRCode(qrCodeData)

            ' Each QR module is drawn as a 20 by 20 pixel square.
            Return qrCode.GetGraphic(20)
        End Using
    End Function

    Private Sub pnClose_Click(sender As Object, e As EventArgs) Handles pnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hover, press and release swap between three images to mimic button states; MouseUp goes back
    ''' to the hover image because the pointer is still over the panel.
    ''' </summary>
    Private Sub pnClose_MouseEnter(sender As Object, e As EventArgs) Handles pnClose.MouseEnter
        pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_02
    End Sub
    Private Sub pnClose_MouseLeave(sender As Object, e As EventArgs) Handles pnClose.MouseLeave
        pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_01
    End Sub
    Private Sub pnClose_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnClose.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_03
        End If
    End Sub
    Private Sub pnClose_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnClose.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            pnClose.BackgroundImage = Global.WinTagEnter.WinTagEnter.MyImage.MyImage.WTE_T_02
        End If
    End Sub
    ' Vykreslení textu přímo v frmPlatba_Paint
    Private Sub frmPlatba_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Definiční obdélník pro text
        Dim textRect As New Rectangle(180, 60, 300, 40) ' Vytvoření obdélníku, kde se vykreslí text
        Using titleFont As New Font("Segoe UI", 14), titleBrush As New SolidBrush(Color.FromArgb(29, 135, 178))
            e.Graphics.DrawString(Text, titleFont, titleBrush, textRect)
        End Using
    End Sub
    Private Sub ME_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Definiční obdélník pro text
        Dim textRect As New Rectangle(180, 60, 300, 40) ' Vytvoření obdélníku, kde se vykreslí text
        Using titleFont As New Font("Segoe UI", 14), titleBrush As New SolidBrush(Color.FromArgb(29, 135, 178))
            e.Graphics.DrawString(Me.Text, titleFont, titleBrush, textRect)
        End Using
    End Sub

    ''' <summary>
    ''' Runs after the form has closed, whichever way it was closed.
    ''' </summary>
    Private Sub frmPlatba_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        frmFaktura.Close()
        frmHlavni.Show()
    End Sub
End Class
