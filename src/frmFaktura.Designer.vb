<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFaktura
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFaktura))
        Me.txt_Email = New System.Windows.Forms.TextBox()
        Me.RtInfo = New System.Windows.Forms.RichTextBox()
        Me.regMail = New System.Windows.Forms.Label()
        Me.regJmeno = New System.Windows.Forms.Label()
        Me.billing_name = New System.Windows.Forms.TextBox()
        Me.regUlice = New System.Windows.Forms.Label()
        Me.billing_street = New System.Windows.Forms.TextBox()
        Me.regPsc = New System.Windows.Forms.Label()
        Me.billing_zip = New System.Windows.Forms.TextBox()
        Me.regMesto = New System.Windows.Forms.Label()
        Me.billing_city = New System.Windows.Forms.TextBox()
        Me.chc_souhlas = New System.Windows.Forms.CheckBox()
        Me.regIco = New System.Windows.Forms.Label()
        Me.billing_ico = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.regPovinne = New System.Windows.Forms.Label()
        Me.regButton = New System.Windows.Forms.Button()
        Me.pn_Top = New System.Windows.Forms.Panel()
        Me.pnClose = New System.Windows.Forms.Panel()
        Me.billing_country = New System.Windows.Forms.TextBox()
        Me.lbPrice = New System.Windows.Forms.Label()
        Me.pn_Top.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt_Email
        '
        Me.txt_Email.Enabled = False
        Me.txt_Email.Location = New System.Drawing.Point(38, 172)
        Me.txt_Email.Name = "txt_Email"
        Me.txt_Email.Size = New System.Drawing.Size(287, 23)
        Me.txt_Email.TabIndex = 0
        '
        'RtInfo
        '
        Me.RtInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RtInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RtInfo.ForeColor = System.Drawing.Color.White
        Me.RtInfo.Location = New System.Drawing.Point(663, 451)
        Me.RtInfo.Name = "RtInfo"
        Me.RtInfo.ReadOnly = True
        Me.RtInfo.Size = New System.Drawing.Size(405, 300)
        Me.RtInfo.TabIndex = 5
        Me.RtInfo.TabStop = False
        Me.RtInfo.Text = ""
        Me.RtInfo.Visible = False
        '
        'regMail
        '
        Me.regMail.AutoSize = True
        Me.regMail.Location = New System.Drawing.Point(38, 153)
        Me.regMail.Name = "regMail"
        Me.regMail.Size = New System.Drawing.Size(97, 15)
        Me.regMail.TabIndex = 6
        Me.regMail.Text = "Registrační email"
        '
        'regJmeno
        '
        Me.regJmeno.AutoSize = True
        Me.regJmeno.Location = New System.Drawing.Point(38, 202)
        Me.regJmeno.Name = "regJmeno"
        Me.regJmeno.Size = New System.Drawing.Size(137, 15)
        Me.regJmeno.TabIndex = 8
        Me.regJmeno.Text = "Jméno a příjmení / firma"
        '
        'billing_name
        '
        Me.billing_name.Location = New System.Drawing.Point(38, 221)
        Me.billing_name.Name = "billing_name"
        Me.billing_name.Size = New System.Drawing.Size(287, 23)
        Me.billing_name.TabIndex = 1
        '
        'regUlice
        '
        Me.regUlice.AutoSize = True
        Me.regUlice.Location = New System.Drawing.Point(39, 257)
        Me.regUlice.Name = "regUlice"
        Me.regUlice.Size = New System.Drawing.Size(36, 15)
        Me.regUlice.TabIndex = 10
        Me.regUlice.Text = "Ulice "
        '
        'billing_street
        '
        Me.billing_street.Location = New System.Drawing.Point(39, 276)
        Me.billing_street.Name = "billing_street"
        Me.billing_street.Size = New System.Drawing.Size(287, 23)
        Me.billing_street.TabIndex = 2
        '
        'regPsc
        '
        Me.regPsc.AutoSize = True
        Me.regPsc.Location = New System.Drawing.Point(383, 202)
        Me.regPsc.Name = "regPsc"
        Me.regPsc.Size = New System.Drawing.Size(28, 15)
        Me.regPsc.TabIndex = 14
        Me.regPsc.Text = "PSČ"
        '
        'billing_zip
        '
        Me.billing_zip.Location = New System.Drawing.Point(381, 221)
        Me.billing_zip.Name = "billing_zip"
        Me.billing_zip.Size = New System.Drawing.Size(98, 23)
        Me.billing_zip.TabIndex = 3
        '
        'regMesto
        '
        Me.regMesto.AutoSize = True
        Me.regMesto.Location = New System.Drawing.Point(485, 202)
        Me.regMesto.Name = "regMesto"
        Me.regMesto.Size = New System.Drawing.Size(40, 15)
        Me.regMesto.TabIndex = 12
        Me.regMesto.Text = "Město"
        '
        'billing_city
        '
        Me.billing_city.Location = New System.Drawing.Point(485, 221)
        Me.billing_city.Name = "billing_city"
        Me.billing_city.Size = New System.Drawing.Size(183, 23)
        Me.billing_city.TabIndex = 4
        '
        'chc_souhlas
        '
        Me.chc_souhlas.AutoSize = True
        Me.chc_souhlas.BackColor = System.Drawing.Color.Transparent
        Me.chc_souhlas.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chc_souhlas.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.chc_souhlas.Location = New System.Drawing.Point(507, 469)
        Me.chc_souhlas.Name = "chc_souhlas"
        Me.chc_souhlas.Size = New System.Drawing.Size(140, 19)
        Me.chc_souhlas.TabIndex = 7
        Me.chc_souhlas.Text = "Četl jsem a souhlasím"
        Me.chc_souhlas.UseVisualStyleBackColor = False
        Me.chc_souhlas.Visible = False
        '
        'regIco
        '
        Me.regIco.AutoSize = True
        Me.regIco.Location = New System.Drawing.Point(38, 323)
        Me.regIco.Name = "regIco"
        Me.regIco.Size = New System.Drawing.Size(27, 15)
        Me.regIco.TabIndex = 17
        Me.regIco.Text = "IČO"
        '
        'billing_ico
        '
        Me.billing_ico.Location = New System.Drawing.Point(38, 348)
        Me.billing_ico.Name = "billing_ico"
        Me.billing_ico.Size = New System.Drawing.Size(183, 23)
        Me.billing_ico.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(384, 257)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 15)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Země"
        '
        'regPovinne
        '
        Me.regPovinne.AutoSize = True
        Me.regPovinne.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.regPovinne.Location = New System.Drawing.Point(39, 451)
        Me.regPovinne.Name = "regPovinne"
        Me.regPovinne.Size = New System.Drawing.Size(58, 15)
        Me.regPovinne.TabIndex = 20
        Me.regPovinne.Text = "* Povinné"
        '
        'regButton
        '
        Me.regButton.Location = New System.Drawing.Point(533, 407)
        Me.regButton.Name = "regButton"
        Me.regButton.Size = New System.Drawing.Size(135, 30)
        Me.regButton.TabIndex = 8
        Me.regButton.Text = "Pokračovat"
        Me.regButton.UseVisualStyleBackColor = True
        '
        'pn_Top
        '
        Me.pn_Top.BackColor = System.Drawing.Color.Transparent
        Me.pn_Top.Controls.Add(Me.pnClose)
        Me.pn_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pn_Top.Location = New System.Drawing.Point(0, 0)
        Me.pn_Top.Name = "pn_Top"
        Me.pn_Top.Size = New System.Drawing.Size(784, 40)
        Me.pn_Top.TabIndex = 23
        '
        'pnClose
        '
        Me.pnClose.BackgroundImage = CType(resources.GetObject("pnClose.BackgroundImage"), System.Drawing.Image)
        Me.pnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnClose.Location = New System.Drawing.Point(724, 0)
        Me.pnClose.Name = "pnClose"
        Me.pnClose.Size = New System.Drawing.Size(60, 40)
        Me.pnClose.TabIndex = 0
        '
        'billing_country
        '
        Me.billing_country.Enabled = False
        Me.billing_country.Location = New System.Drawing.Point(383, 275)
        Me.billing_country.Name = "billing_country"
        Me.billing_country.Size = New System.Drawing.Size(287, 23)
        Me.billing_country.TabIndex = 5
        Me.billing_country.Text = "Česká republika"
        '
        'lbPrice
        '
        Me.lbPrice.AutoSize = True
        Me.lbPrice.Location = New System.Drawing.Point(39, 118)
        Me.lbPrice.Name = "lbPrice"
        Me.lbPrice.Size = New System.Drawing.Size(43, 15)
        Me.lbPrice.TabIndex = 24
        Me.lbPrice.Text = "lbPrice"
        '
        'frmFaktura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(784, 500)
        Me.Controls.Add(Me.lbPrice)
        Me.Controls.Add(Me.billing_country)
        Me.Controls.Add(Me.pn_Top)
        Me.Controls.Add(Me.regButton)
        Me.Controls.Add(Me.regPovinne)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.regIco)
        Me.Controls.Add(Me.billing_ico)
        Me.Controls.Add(Me.chc_souhlas)
        Me.Controls.Add(Me.regPsc)
        Me.Controls.Add(Me.billing_zip)
        Me.Controls.Add(Me.regMesto)
        Me.Controls.Add(Me.billing_city)
        Me.Controls.Add(Me.regUlice)
        Me.Controls.Add(Me.billing_street)
        Me.Controls.Add(Me.regJmeno)
        Me.Controls.Add(Me.billing_name)
        Me.Controls.Add(Me.regMail)
        Me.Controls.Add(Me.txt_Email)
        Me.Controls.Add(Me.RtInfo)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFaktura"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form2"
        Me.pn_Top.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_Email As TextBox
    Friend WithEvents RtInfo As RichTextBox
    Friend WithEvents regMail As Label
    Friend WithEvents regJmeno As Label
    Friend WithEvents billing_name As TextBox
    Friend WithEvents regUlice As Label
    Friend WithEvents billing_street As TextBox
    Friend WithEvents regPsc As Label
    Friend WithEvents billing_zip As TextBox
    Friend WithEvents regMesto As Label
    Friend WithEvents billing_city As TextBox
    Friend WithEvents chc_souhlas As CheckBox
    Friend WithEvents regIco As Label
    Friend WithEvents billing_ico As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents regPovinne As Label
    Friend WithEvents regButton As Button
    Friend WithEvents pn_Top As Panel
    Friend WithEvents pnClose As Panel
    Friend WithEvents billing_country As TextBox
    Friend WithEvents lbPrice As Label
End Class
