Partial Class frmHlavni
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHlavni))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolLicence = New System.Windows.Forms.Label()
        Me.lb_Verze = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pn_CreateLogin = New System.Windows.Forms.Panel()
        Me.BTchangePass = New System.Windows.Forms.Button()
        Me.btLogin = New System.Windows.Forms.Button()
        Me.BT_SaveLogin = New System.Windows.Forms.Button()
        Me.btRfid = New System.Windows.Forms.Button()
        Me.t_popistag = New System.Windows.Forms.Label()
        Me.txtPopis = New System.Windows.Forms.TextBox()
        Me.t_tag = New System.Windows.Forms.Label()
        Me.txtTag = New System.Windows.Forms.TextBox()
        Me.t_heslo = New System.Windows.Forms.Label()
        Me.txtHeslo = New System.Windows.Forms.TextBox()
        Me.t_jmeno = New System.Windows.Forms.Label()
        Me.txtJmeno = New System.Windows.Forms.TextBox()
        Me.ReaderReady = New System.Windows.Forms.Label()
        Me.t_no_license = New System.Windows.Forms.Label()
        Me.pn_Top = New System.Windows.Forms.Panel()
        Me.pnClose = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.licence_box_1 = New System.Windows.Forms.GroupBox()
        Me.sendcode_1 = New System.Windows.Forms.Button()
        Me.code_1 = New System.Windows.Forms.TextBox()
        Me.email_1 = New System.Windows.Forms.TextBox()
        Me.aktivovat_1 = New System.Windows.Forms.Button()
        Me.licence_1 = New System.Windows.Forms.Label()
        Me.licence_box_5 = New System.Windows.Forms.GroupBox()
        Me.licence_5 = New System.Windows.Forms.Label()
        Me.licence_box_3 = New System.Windows.Forms.GroupBox()
        Me.email_3 = New System.Windows.Forms.TextBox()
        Me.code_3 = New System.Windows.Forms.TextBox()
        Me.sendcode_3 = New System.Windows.Forms.Button()
        Me.aktivovat_3 = New System.Windows.Forms.Button()
        Me.licence_3 = New System.Windows.Forms.Label()
        Me.licence_box_2 = New System.Windows.Forms.GroupBox()
        Me.email_2 = New System.Windows.Forms.TextBox()
        Me.code_2 = New System.Windows.Forms.TextBox()
        Me.sendcode_2 = New System.Windows.Forms.Button()
        Me.aktivovat_2 = New System.Windows.Forms.Button()
        Me.licence_2 = New System.Windows.Forms.Label()
        Me.licence_box_4 = New System.Windows.Forms.GroupBox()
        Me.email_4 = New System.Windows.Forms.TextBox()
        Me.code_4 = New System.Windows.Forms.TextBox()
        Me.sendcode_4 = New System.Windows.Forms.Button()
        Me.aktivovat_4 = New System.Windows.Forms.Button()
        Me.licence_4 = New System.Windows.Forms.Label()
        Me.btLicencePrice = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btLicenceInfo = New System.Windows.Forms.Button()
        Me.btLicenceReload = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.rfid_2 = New System.Windows.Forms.GroupBox()
        Me.rfid_txt_2 = New System.Windows.Forms.Label()
        Me.rfid_bt_2 = New System.Windows.Forms.Button()
        Me.rfid_3 = New System.Windows.Forms.GroupBox()
        Me.rfid_txt_3 = New System.Windows.Forms.Label()
        Me.rfid_bt_3 = New System.Windows.Forms.Button()
        Me.rfid_4 = New System.Windows.Forms.GroupBox()
        Me.rfid_txt_4 = New System.Windows.Forms.Label()
        Me.rfid_bt_4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.bt_rfid = New System.Windows.Forms.Button()
        Me.rfid_1 = New System.Windows.Forms.GroupBox()
        Me.rfid_bt_1 = New System.Windows.Forms.Button()
        Me.rfid_txt_1 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtDLE = New System.Windows.Forms.Label()
        Me.ToolLang = New System.Windows.Forms.GroupBox()
        Me.lng_en = New System.Windows.Forms.RadioButton()
        Me.lng_cz = New System.Windows.Forms.RadioButton()
        Me.DGVpc = New System.Windows.Forms.DataGridView()
        Me.Login_box = New System.Windows.Forms.GroupBox()
        Me.sendcode_5 = New System.Windows.Forms.Button()
        Me.Login_kode = New System.Windows.Forms.TextBox()
        Me.Login_email = New System.Windows.Forms.TextBox()
        Me.Login_login = New System.Windows.Forms.Button()
        Me.Login_text = New System.Windows.Forms.Label()
        Me.box_lock = New System.Windows.Forms.GroupBox()
        Me.btAppLock = New System.Windows.Forms.Button()
        Me.txtAppPass = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.pn_CreateLogin.SuspendLayout()
        Me.pn_Top.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.licence_box_1.SuspendLayout()
        Me.licence_box_5.SuspendLayout()
        Me.licence_box_3.SuspendLayout()
        Me.licence_box_2.SuspendLayout()
        Me.licence_box_4.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.rfid_2.SuspendLayout()
        Me.rfid_3.SuspendLayout()
        Me.rfid_4.SuspendLayout()
        Me.rfid_1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.ToolLang.SuspendLayout()
        CType(Me.DGVpc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Login_box.SuspendLayout()
        Me.box_lock.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolLicence
        '
        Me.ToolLicence.AutoSize = True
        Me.ToolLicence.BackColor = System.Drawing.Color.Transparent
        Me.ToolLicence.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.ToolLicence.Location = New System.Drawing.Point(35, 455)
        Me.ToolLicence.Name = "ToolLicence"
        Me.ToolLicence.Size = New System.Drawing.Size(79, 15)
        Me.ToolLicence.TabIndex = 0
        Me.ToolLicence.Text = "Licence None"
        Me.ToolLicence.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_Verze
        '
        Me.lb_Verze.AutoSize = True
        Me.lb_Verze.BackColor = System.Drawing.Color.Transparent
        Me.lb_Verze.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Verze.ForeColor = System.Drawing.Color.White
        Me.lb_Verze.Location = New System.Drawing.Point(739, 455)
        Me.lb_Verze.Name = "lb_Verze"
        Me.lb_Verze.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lb_Verze.Size = New System.Drawing.Size(47, 13)
        Me.lb_Verze.TabIndex = 1
        Me.lb_Verze.Text = "V 1.0.10"
        Me.lb_Verze.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.DGV)
        Me.Panel1.Location = New System.Drawing.Point(11, 436)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(751, 338)
        Me.Panel1.TabIndex = 2
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToResizeColumns = False
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Top
        Me.DGV.GridColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.DGV.Location = New System.Drawing.Point(0, 0)
        Me.DGV.Margin = New System.Windows.Forms.Padding(0)
        Me.DGV.MultiSelect = False
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowHeadersVisible = False
        Me.DGV.Size = New System.Drawing.Size(751, 217)
        Me.DGV.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.pn_CreateLogin)
        Me.Panel2.Controls.Add(Me.ReaderReady)
        Me.Panel2.Controls.Add(Me.t_no_license)
        Me.Panel2.Location = New System.Drawing.Point(35, 404)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(751, 338)
        Me.Panel2.TabIndex = 3
        Me.Panel2.Visible = False
        '
        'pn_CreateLogin
        '
        Me.pn_CreateLogin.BackColor = System.Drawing.Color.Transparent
        Me.pn_CreateLogin.Controls.Add(Me.BTchangePass)
        Me.pn_CreateLogin.Controls.Add(Me.btLogin)
        Me.pn_CreateLogin.Controls.Add(Me.BT_SaveLogin)
        Me.pn_CreateLogin.Controls.Add(Me.btRfid)
        Me.pn_CreateLogin.Controls.Add(Me.t_popistag)
        Me.pn_CreateLogin.Controls.Add(Me.txtPopis)
        Me.pn_CreateLogin.Controls.Add(Me.t_tag)
        Me.pn_CreateLogin.Controls.Add(Me.txtTag)
        Me.pn_CreateLogin.Controls.Add(Me.t_heslo)
        Me.pn_CreateLogin.Controls.Add(Me.txtHeslo)
        Me.pn_CreateLogin.Controls.Add(Me.t_jmeno)
        Me.pn_CreateLogin.Controls.Add(Me.txtJmeno)
        Me.pn_CreateLogin.Dock = System.Windows.Forms.DockStyle.Top
        Me.pn_CreateLogin.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pn_CreateLogin.Location = New System.Drawing.Point(0, 0)
        Me.pn_CreateLogin.Name = "pn_CreateLogin"
        Me.pn_CreateLogin.Size = New System.Drawing.Size(751, 248)
        Me.pn_CreateLogin.TabIndex = 0
        '
        'BTchangePass
        '
        Me.BTchangePass.Location = New System.Drawing.Point(23, 162)
        Me.BTchangePass.Name = "BTchangePass"
        Me.BTchangePass.Size = New System.Drawing.Size(215, 32)
        Me.BTchangePass.TabIndex = 33
        Me.BTchangePass.Text = "Change password"
        Me.BTchangePass.UseVisualStyleBackColor = True
        '
        'btLogin
        '
        Me.btLogin.Location = New System.Drawing.Point(148, 12)
        Me.btLogin.Name = "btLogin"
        Me.btLogin.Size = New System.Drawing.Size(100, 28)
        Me.btLogin.TabIndex = 32
        Me.btLogin.Text = "Přihlášený"
        Me.btLogin.UseVisualStyleBackColor = True
        '
        'BT_SaveLogin
        '
        Me.BT_SaveLogin.Location = New System.Drawing.Point(284, 162)
        Me.BT_SaveLogin.Name = "BT_SaveLogin"
        Me.BT_SaveLogin.Size = New System.Drawing.Size(215, 32)
        Me.BT_SaveLogin.TabIndex = 31
        Me.BT_SaveLogin.Text = "Save credential"
        Me.BT_SaveLogin.UseVisualStyleBackColor = True
        '
        'btRfid
        '
        Me.btRfid.Location = New System.Drawing.Point(399, 12)
        Me.btRfid.Name = "btRfid"
        Me.btRfid.Size = New System.Drawing.Size(100, 28)
        Me.btRfid.TabIndex = 30
        Me.btRfid.Text = "Načíst tag"
        Me.btRfid.UseVisualStyleBackColor = True
        '
        't_popistag
        '
        Me.t_popistag.AutoSize = True
        Me.t_popistag.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.t_popistag.Location = New System.Drawing.Point(284, 77)
        Me.t_popistag.Name = "t_popistag"
        Me.t_popistag.Size = New System.Drawing.Size(98, 17)
        Me.t_popistag.TabIndex = 29
        Me.t_popistag.Text = "Tag description"
        '
        'txtPopis
        '
        Me.txtPopis.Location = New System.Drawing.Point(284, 97)
        Me.txtPopis.Name = "txtPopis"
        Me.txtPopis.Size = New System.Drawing.Size(215, 25)
        Me.txtPopis.TabIndex = 28
        '
        't_tag
        '
        Me.t_tag.AutoSize = True
        Me.t_tag.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.t_tag.Location = New System.Drawing.Point(284, 19)
        Me.t_tag.Name = "t_tag"
        Me.t_tag.Size = New System.Drawing.Size(29, 17)
        Me.t_tag.TabIndex = 27
        Me.t_tag.Text = "Tag"
        '
        'txtTag
        '
        Me.txtTag.Location = New System.Drawing.Point(284, 39)
        Me.txtTag.Name = "txtTag"
        Me.txtTag.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtTag.Size = New System.Drawing.Size(215, 25)
        Me.txtTag.TabIndex = 26
        Me.txtTag.Tag = "hol_3"
        '
        't_heslo
        '
        Me.t_heslo.AutoSize = True
        Me.t_heslo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.t_heslo.Location = New System.Drawing.Point(23, 77)
        Me.t_heslo.Name = "t_heslo"
        Me.t_heslo.Size = New System.Drawing.Size(64, 17)
        Me.t_heslo.TabIndex = 25
        Me.t_heslo.Text = "Password"
        '
        'txtHeslo
        '
        Me.txtHeslo.Location = New System.Drawing.Point(23, 97)
        Me.txtHeslo.Name = "txtHeslo"
        Me.txtHeslo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtHeslo.Size = New System.Drawing.Size(225, 25)
        Me.txtHeslo.TabIndex = 24
        '
        't_jmeno
        '
        Me.t_jmeno.AutoSize = True
        Me.t_jmeno.ForeColor = System.Drawing.Color.Black
        Me.t_jmeno.Location = New System.Drawing.Point(23, 19)
        Me.t_jmeno.Name = "t_jmeno"
        Me.t_jmeno.Size = New System.Drawing.Size(71, 17)
        Me.t_jmeno.TabIndex = 23
        Me.t_jmeno.Text = "User name"
        '
        'txtJmeno
        '
        Me.txtJmeno.BackColor = System.Drawing.Color.Silver
        Me.txtJmeno.Location = New System.Drawing.Point(23, 39)
        Me.txtJmeno.Name = "txtJmeno"
        Me.txtJmeno.Size = New System.Drawing.Size(225, 25)
        Me.txtJmeno.TabIndex = 22
        '
        'ReaderReady
        '
        Me.ReaderReady.AutoSize = True
        Me.ReaderReady.BackColor = System.Drawing.Color.Transparent
        Me.ReaderReady.ForeColor = System.Drawing.Color.Blue
        Me.ReaderReady.Location = New System.Drawing.Point(23, 266)
        Me.ReaderReady.Name = "ReaderReady"
        Me.ReaderReady.Size = New System.Drawing.Size(41, 15)
        Me.ReaderReady.TabIndex = 24
        Me.ReaderReady.Text = "Label1"
        Me.ReaderReady.Visible = False
        '
        't_no_license
        '
        Me.t_no_license.AutoSize = True
        Me.t_no_license.BackColor = System.Drawing.Color.Transparent
        Me.t_no_license.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t_no_license.ForeColor = System.Drawing.Color.Red
        Me.t_no_license.Location = New System.Drawing.Point(23, 251)
        Me.t_no_license.Name = "t_no_license"
        Me.t_no_license.Size = New System.Drawing.Size(46, 17)
        Me.t_no_license.TabIndex = 23
        Me.t_no_license.Text = "Label1"
        '
        'pn_Top
        '
        Me.pn_Top.BackColor = System.Drawing.Color.Transparent
        Me.pn_Top.Controls.Add(Me.pnClose)
        Me.pn_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pn_Top.Location = New System.Drawing.Point(0, 0)
        Me.pn_Top.Name = "pn_Top"
        Me.pn_Top.Size = New System.Drawing.Size(820, 40)
        Me.pn_Top.TabIndex = 4
        '
        'pnClose
        '
        Me.pnClose.BackgroundImage = CType(resources.GetObject("pnClose.BackgroundImage"), System.Drawing.Image)
        Me.pnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnClose.Location = New System.Drawing.Point(760, 0)
        Me.pnClose.Name = "pnClose"
        Me.pnClose.Size = New System.Drawing.Size(60, 40)
        Me.pnClose.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel3.Controls.Add(Me.licence_box_1)
        Me.Panel3.Controls.Add(Me.licence_box_5)
        Me.Panel3.Controls.Add(Me.licence_box_3)
        Me.Panel3.Controls.Add(Me.licence_box_2)
        Me.Panel3.Controls.Add(Me.licence_box_4)
        Me.Panel3.Controls.Add(Me.btLicencePrice)
        Me.Panel3.Controls.Add(Me.Button2)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.btLicenceInfo)
        Me.Panel3.Controls.Add(Me.btLicenceReload)
        Me.Panel3.Location = New System.Drawing.Point(58, 367)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(751, 338)
        Me.Panel3.TabIndex = 3
        Me.Panel3.Visible = False
        '
        'licence_box_1
        '
        Me.licence_box_1.BackColor = System.Drawing.Color.Transparent
        Me.licence_box_1.Controls.Add(Me.sendcode_1)
        Me.licence_box_1.Controls.Add(Me.code_1)
        Me.licence_box_1.Controls.Add(Me.email_1)
        Me.licence_box_1.Controls.Add(Me.aktivovat_1)
        Me.licence_box_1.Controls.Add(Me.licence_1)
        Me.licence_box_1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.licence_box_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.licence_box_1.Location = New System.Drawing.Point(20, 56)
        Me.licence_box_1.Name = "licence_box_1"
        Me.licence_box_1.Size = New System.Drawing.Size(346, 225)
        Me.licence_box_1.TabIndex = 4
        Me.licence_box_1.TabStop = False
        Me.licence_box_1.Text = "GroupBox1"
        '
        'sendcode_1
        '
        Me.sendcode_1.Location = New System.Drawing.Point(236, 155)
        Me.sendcode_1.Name = "sendcode_1"
        Me.sendcode_1.Size = New System.Drawing.Size(98, 28)
        Me.sendcode_1.TabIndex = 5
        Me.sendcode_1.Tag = "1"
        Me.sendcode_1.Text = "Send code"
        Me.sendcode_1.UseVisualStyleBackColor = True
        '
        'code_1
        '
        Me.code_1.Location = New System.Drawing.Point(6, 191)
        Me.code_1.Name = "code_1"
        Me.code_1.Size = New System.Drawing.Size(224, 25)
        Me.code_1.TabIndex = 4
        Me.code_1.Tag = "hol_2"
        '
        'email_1
        '
        Me.email_1.Location = New System.Drawing.Point(6, 157)
        Me.email_1.Name = "email_1"
        Me.email_1.Size = New System.Drawing.Size(224, 25)
        Me.email_1.TabIndex = 3
        Me.email_1.Tag = "hol_1"
        '
        'aktivovat_1
        '
        Me.aktivovat_1.Enabled = False
        Me.aktivovat_1.Location = New System.Drawing.Point(236, 189)
        Me.aktivovat_1.Name = "aktivovat_1"
        Me.aktivovat_1.Size = New System.Drawing.Size(98, 28)
        Me.aktivovat_1.TabIndex = 2
        Me.aktivovat_1.Tag = "1"
        Me.aktivovat_1.Text = "Aktivovat"
        Me.aktivovat_1.UseVisualStyleBackColor = True
        '
        'licence_1
        '
        Me.licence_1.Location = New System.Drawing.Point(6, 21)
        Me.licence_1.Name = "licence_1"
        Me.licence_1.Size = New System.Drawing.Size(328, 129)
        Me.licence_1.TabIndex = 1
        Me.licence_1.Text = "Label1"
        '
        'licence_box_5
        '
        Me.licence_box_5.BackColor = System.Drawing.Color.Transparent
        Me.licence_box_5.Controls.Add(Me.licence_5)
        Me.licence_box_5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.licence_box_5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.licence_box_5.Location = New System.Drawing.Point(202, 57)
        Me.licence_box_5.Name = "licence_box_5"
        Me.licence_box_5.Size = New System.Drawing.Size(528, 225)
        Me.licence_box_5.TabIndex = 11
        Me.licence_box_5.TabStop = False
        Me.licence_box_5.Text = "GroupBox1"
        Me.licence_box_5.Visible = False
        '
        'licence_5
        '
        Me.licence_5.Location = New System.Drawing.Point(6, 21)
        Me.licence_5.Name = "licence_5"
        Me.licence_5.Size = New System.Drawing.Size(504, 194)
        Me.licence_5.TabIndex = 1
        Me.licence_5.Text = "Label1"
        '
        'licence_box_3
        '
        Me.licence_box_3.BackColor = System.Drawing.Color.Transparent
        Me.licence_box_3.Controls.Add(Me.email_3)
        Me.licence_box_3.Controls.Add(Me.code_3)
        Me.licence_box_3.Controls.Add(Me.sendcode_3)
        Me.licence_box_3.Controls.Add(Me.aktivovat_3)
        Me.licence_box_3.Controls.Add(Me.licence_3)
        Me.licence_box_3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.licence_box_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.licence_box_3.Location = New System.Drawing.Point(8, 110)
        Me.licence_box_3.Name = "licence_box_3"
        Me.licence_box_3.Size = New System.Drawing.Size(346, 225)
        Me.licence_box_3.TabIndex = 6
        Me.licence_box_3.TabStop = False
        Me.licence_box_3.Text = "GroupBox1"
        Me.licence_box_3.Visible = False
        '
        'email_3
        '
        Me.email_3.Location = New System.Drawing.Point(6, 158)
        Me.email_3.Name = "email_3"
        Me.email_3.Size = New System.Drawing.Size(224, 25)
        Me.email_3.TabIndex = 8
        Me.email_3.Tag = "hol_1"
        '
        'code_3
        '
        Me.code_3.Location = New System.Drawing.Point(6, 192)
        Me.code_3.Name = "code_3"
        Me.code_3.Size = New System.Drawing.Size(224, 25)
        Me.code_3.TabIndex = 7
        Me.code_3.Tag = "hol_2"
        '
        'sendcode_3
        '
        Me.sendcode_3.Location = New System.Drawing.Point(236, 155)
        Me.sendcode_3.Name = "sendcode_3"
        Me.sendcode_3.Size = New System.Drawing.Size(98, 28)
        Me.sendcode_3.TabIndex = 6
        Me.sendcode_3.Tag = "3"
        Me.sendcode_3.Text = "Send code"
        Me.sendcode_3.UseVisualStyleBackColor = True
        '
        'aktivovat_3
        '
        Me.aktivovat_3.Enabled = False
        Me.aktivovat_3.Location = New System.Drawing.Point(236, 188)
        Me.aktivovat_3.Name = "aktivovat_3"
        Me.aktivovat_3.Size = New System.Drawing.Size(98, 28)
        Me.aktivovat_3.TabIndex = 2
        Me.aktivovat_3.Tag = "3"
        Me.aktivovat_3.Text = "nakup"
        Me.aktivovat_3.UseVisualStyleBackColor = True
        '
        'licence_3
        '
        Me.licence_3.Location = New System.Drawing.Point(6, 21)
        Me.licence_3.Name = "licence_3"
        Me.licence_3.Size = New System.Drawing.Size(328, 130)
        Me.licence_3.TabIndex = 1
        Me.licence_3.Text = "Label1"
        '
        'licence_box_2
        '
        Me.licence_box_2.BackColor = System.Drawing.Color.Transparent
        Me.licence_box_2.Controls.Add(Me.email_2)
        Me.licence_box_2.Controls.Add(Me.code_2)
        Me.licence_box_2.Controls.Add(Me.sendcode_2)
        Me.licence_box_2.Controls.Add(Me.aktivovat_2)
        Me.licence_box_2.Controls.Add(Me.licence_2)
        Me.licence_box_2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.licence_box_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.licence_box_2.Location = New System.Drawing.Point(384, 55)
        Me.licence_box_2.Name = "licence_box_2"
        Me.licence_box_2.Size = New System.Drawing.Size(346, 225)
        Me.licence_box_2.TabIndex = 5
        Me.licence_box_2.TabStop = False
        Me.licence_box_2.Text = "GroupBox1"
        '
        'email_2
        '
        Me.email_2.Location = New System.Drawing.Point(6, 158)
        Me.email_2.Name = "email_2"
        Me.email_2.Size = New System.Drawing.Size(224, 25)
        Me.email_2.TabIndex = 8
        Me.email_2.Tag = "hol_1"
        '
        'code_2
        '
        Me.code_2.Location = New System.Drawing.Point(6, 192)
        Me.code_2.Name = "code_2"
        Me.code_2.Size = New System.Drawing.Size(224, 25)
        Me.code_2.TabIndex = 7
        Me.code_2.Tag = "hol_2"
        '
        'sendcode_2
        '
        Me.sendcode_2.Location = New System.Drawing.Point(236, 156)
        Me.sendcode_2.Name = "sendcode_2"
        Me.sendcode_2.Size = New System.Drawing.Size(98, 28)
        Me.sendcode_2.TabIndex = 6
        Me.sendcode_2.Tag = "2"
        Me.sendcode_2.Text = "Send code"
        Me.sendcode_2.UseVisualStyleBackColor = True
        '
        'aktivovat_2
        '
        Me.aktivovat_2.Enabled = False
        Me.aktivovat_2.Location = New System.Drawing.Point(236, 189)
        Me.aktivovat_2.Name = "aktivovat_2"
        Me.aktivovat_2.Size = New System.Drawing.Size(98, 28)
        Me.aktivovat_2.TabIndex = 2
        Me.aktivovat_2.Tag = "2"
        Me.aktivovat_2.Text = "nakup"
        Me.aktivovat_2.UseVisualStyleBackColor = True
        '
        'licence_2
        '
        Me.licence_2.Location = New System.Drawing.Point(6, 21)
        Me.licence_2.Name = "licence_2"
        Me.licence_2.Size = New System.Drawing.Size(328, 130)
        Me.licence_2.TabIndex = 1
        Me.licence_2.Text = "Label1"
        '
        'licence_box_4
        '
        Me.licence_box_4.BackColor = System.Drawing.Color.Transparent
        Me.licence_box_4.Controls.Add(Me.email_4)
        Me.licence_box_4.Controls.Add(Me.code_4)
        Me.licence_box_4.Controls.Add(Me.sendcode_4)
        Me.licence_box_4.Controls.Add(Me.aktivovat_4)
        Me.licence_box_4.Controls.Add(Me.licence_4)
        Me.licence_box_4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.licence_box_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.licence_box_4.Location = New System.Drawing.Point(372, 111)
        Me.licence_box_4.Name = "licence_box_4"
        Me.licence_box_4.Size = New System.Drawing.Size(346, 225)
        Me.licence_box_4.TabIndex = 10
        Me.licence_box_4.TabStop = False
        Me.licence_box_4.Text = "GroupBox1"
        Me.licence_box_4.Visible = False
        '
        'email_4
        '
        Me.email_4.Location = New System.Drawing.Point(6, 158)
        Me.email_4.Name = "email_4"
        Me.email_4.Size = New System.Drawing.Size(224, 25)
        Me.email_4.TabIndex = 8
        Me.email_4.Tag = "hol_1"
        '
        'code_4
        '
        Me.code_4.Location = New System.Drawing.Point(6, 192)
        Me.code_4.Name = "code_4"
        Me.code_4.Size = New System.Drawing.Size(224, 25)
        Me.code_4.TabIndex = 7
        Me.code_4.Tag = "hol_2"
        '
        'sendcode_4
        '
        Me.sendcode_4.Location = New System.Drawing.Point(236, 155)
        Me.sendcode_4.Name = "sendcode_4"
        Me.sendcode_4.Size = New System.Drawing.Size(98, 28)
        Me.sendcode_4.TabIndex = 6
        Me.sendcode_4.Tag = "4"
        Me.sendcode_4.Text = "Send code"
        Me.sendcode_4.UseVisualStyleBackColor = True
        '
        'aktivovat_4
        '
        Me.aktivovat_4.Enabled = False
        Me.aktivovat_4.Location = New System.Drawing.Point(236, 188)
        Me.aktivovat_4.Name = "aktivovat_4"
        Me.aktivovat_4.Size = New System.Drawing.Size(98, 28)
        Me.aktivovat_4.TabIndex = 2
        Me.aktivovat_4.Tag = "4"
        Me.aktivovat_4.Text = "nakup"
        Me.aktivovat_4.UseVisualStyleBackColor = True
        '
        'licence_4
        '
        Me.licence_4.Location = New System.Drawing.Point(6, 21)
        Me.licence_4.Name = "licence_4"
        Me.licence_4.Size = New System.Drawing.Size(328, 130)
        Me.licence_4.TabIndex = 1
        Me.licence_4.Text = "Label1"
        '
        'btLicencePrice
        '
        Me.btLicencePrice.Location = New System.Drawing.Point(380, 14)
        Me.btLicencePrice.Name = "btLicencePrice"
        Me.btLicencePrice.Size = New System.Drawing.Size(160, 30)
        Me.btLicencePrice.TabIndex = 9
        Me.btLicencePrice.Text = "Ceník"
        Me.btLicencePrice.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(612, 14)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(50, 30)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "<<<"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(668, 14)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(50, 30)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = ">>>"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btLicenceInfo
        '
        Me.btLicenceInfo.Location = New System.Drawing.Point(200, 14)
        Me.btLicenceInfo.Name = "btLicenceInfo"
        Me.btLicenceInfo.Size = New System.Drawing.Size(160, 30)
        Me.btLicenceInfo.TabIndex = 3
        Me.btLicenceInfo.Text = "Licence info"
        Me.btLicenceInfo.UseVisualStyleBackColor = True
        '
        'btLicenceReload
        '
        Me.btLicenceReload.Location = New System.Drawing.Point(20, 14)
        Me.btLicenceReload.Name = "btLicenceReload"
        Me.btLicenceReload.Size = New System.Drawing.Size(160, 30)
        Me.btLicenceReload.TabIndex = 2
        Me.btLicenceReload.Text = "Obnovit licenci"
        Me.btLicenceReload.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel4.Controls.Add(Me.rfid_2)
        Me.Panel4.Controls.Add(Me.rfid_3)
        Me.Panel4.Controls.Add(Me.rfid_4)
        Me.Panel4.Controls.Add(Me.Button3)
        Me.Panel4.Controls.Add(Me.Button4)
        Me.Panel4.Controls.Add(Me.bt_rfid)
        Me.Panel4.Controls.Add(Me.rfid_1)
        Me.Panel4.Location = New System.Drawing.Point(120, 295)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(751, 338)
        Me.Panel4.TabIndex = 5
        Me.Panel4.Visible = False
        '
        'rfid_2
        '
        Me.rfid_2.BackColor = System.Drawing.Color.Transparent
        Me.rfid_2.Controls.Add(Me.rfid_txt_2)
        Me.rfid_2.Controls.Add(Me.rfid_bt_2)
        Me.rfid_2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rfid_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.rfid_2.Location = New System.Drawing.Point(382, 56)
        Me.rfid_2.Name = "rfid_2"
        Me.rfid_2.Size = New System.Drawing.Size(346, 253)
        Me.rfid_2.TabIndex = 1
        Me.rfid_2.TabStop = False
        Me.rfid_2.Text = "GroupBox2"
        '
        'rfid_txt_2
        '
        Me.rfid_txt_2.Location = New System.Drawing.Point(6, 31)
        Me.rfid_txt_2.Name = "rfid_txt_2"
        Me.rfid_txt_2.Size = New System.Drawing.Size(334, 181)
        Me.rfid_txt_2.TabIndex = 5
        Me.rfid_txt_2.Text = "Label1"
        '
        'rfid_bt_2
        '
        Me.rfid_bt_2.Location = New System.Drawing.Point(215, 215)
        Me.rfid_bt_2.Name = "rfid_bt_2"
        Me.rfid_bt_2.Size = New System.Drawing.Size(125, 30)
        Me.rfid_bt_2.TabIndex = 4
        Me.rfid_bt_2.Tag = "C:\ProgramData\WinTagEnter\Drivers\FTDI\driver_ftdi.exe"
        Me.rfid_bt_2.Text = ">>>"
        Me.rfid_bt_2.UseVisualStyleBackColor = True
        '
        'rfid_3
        '
        Me.rfid_3.BackColor = System.Drawing.Color.Transparent
        Me.rfid_3.Controls.Add(Me.rfid_txt_3)
        Me.rfid_3.Controls.Add(Me.rfid_bt_3)
        Me.rfid_3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rfid_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.rfid_3.Location = New System.Drawing.Point(11, 85)
        Me.rfid_3.Name = "rfid_3"
        Me.rfid_3.Size = New System.Drawing.Size(346, 253)
        Me.rfid_3.TabIndex = 4
        Me.rfid_3.TabStop = False
        Me.rfid_3.Text = "GroupBox2"
        Me.rfid_3.Visible = False
        '
        'rfid_txt_3
        '
        Me.rfid_txt_3.Location = New System.Drawing.Point(6, 31)
        Me.rfid_txt_3.Name = "rfid_txt_3"
        Me.rfid_txt_3.Size = New System.Drawing.Size(334, 181)
        Me.rfid_txt_3.TabIndex = 5
        Me.rfid_txt_3.Text = "Label1"
        '
        'rfid_bt_3
        '
        Me.rfid_bt_3.Location = New System.Drawing.Point(215, 215)
        Me.rfid_bt_3.Name = "rfid_bt_3"
        Me.rfid_bt_3.Size = New System.Drawing.Size(125, 30)
        Me.rfid_bt_3.TabIndex = 4
        Me.rfid_bt_3.Tag = "C:\ProgramData\WinTagEnter\Drivers\Prolific\Prolific.exe"
        Me.rfid_bt_3.Text = ">>>"
        Me.rfid_bt_3.UseVisualStyleBackColor = True
        '
        'rfid_4
        '
        Me.rfid_4.BackColor = System.Drawing.Color.Transparent
        Me.rfid_4.Controls.Add(Me.rfid_txt_4)
        Me.rfid_4.Controls.Add(Me.rfid_bt_4)
        Me.rfid_4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rfid_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.rfid_4.Location = New System.Drawing.Point(248, 26)
        Me.rfid_4.Name = "rfid_4"
        Me.rfid_4.Size = New System.Drawing.Size(346, 253)
        Me.rfid_4.TabIndex = 11
        Me.rfid_4.TabStop = False
        Me.rfid_4.Text = "GroupBox2"
        Me.rfid_4.Visible = False
        '
        'rfid_txt_4
        '
        Me.rfid_txt_4.Location = New System.Drawing.Point(6, 31)
        Me.rfid_txt_4.Name = "rfid_txt_4"
        Me.rfid_txt_4.Size = New System.Drawing.Size(334, 181)
        Me.rfid_txt_4.TabIndex = 5
        Me.rfid_txt_4.Text = "Label1"
        '
        'rfid_bt_4
        '
        Me.rfid_bt_4.Location = New System.Drawing.Point(215, 215)
        Me.rfid_bt_4.Name = "rfid_bt_4"
        Me.rfid_bt_4.Size = New System.Drawing.Size(125, 30)
        Me.rfid_bt_4.TabIndex = 4
        Me.rfid_bt_4.Text = ">>>"
        Me.rfid_bt_4.UseVisualStyleBackColor = True
        Me.rfid_bt_4.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(616, 15)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(50, 30)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "<<<"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(672, 15)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(50, 30)
        Me.Button4.TabIndex = 9
        Me.Button4.Text = ">>>"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'bt_rfid
        '
        Me.bt_rfid.Location = New System.Drawing.Point(23, 15)
        Me.bt_rfid.Name = "bt_rfid"
        Me.bt_rfid.Size = New System.Drawing.Size(160, 30)
        Me.bt_rfid.TabIndex = 3
        Me.bt_rfid.Text = "Connected readers"
        Me.bt_rfid.UseVisualStyleBackColor = True
        '
        'rfid_1
        '
        Me.rfid_1.BackColor = System.Drawing.Color.Transparent
        Me.rfid_1.Controls.Add(Me.rfid_bt_1)
        Me.rfid_1.Controls.Add(Me.rfid_txt_1)
        Me.rfid_1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rfid_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.rfid_1.Location = New System.Drawing.Point(23, 56)
        Me.rfid_1.Name = "rfid_1"
        Me.rfid_1.Size = New System.Drawing.Size(346, 253)
        Me.rfid_1.TabIndex = 0
        Me.rfid_1.TabStop = False
        Me.rfid_1.Text = "GroupBox1"
        '
        'rfid_bt_1
        '
        Me.rfid_bt_1.Location = New System.Drawing.Point(215, 217)
        Me.rfid_bt_1.Name = "rfid_bt_1"
        Me.rfid_bt_1.Size = New System.Drawing.Size(125, 30)
        Me.rfid_bt_1.TabIndex = 3
        Me.rfid_bt_1.Text = "Konfigurovat"
        Me.rfid_bt_1.UseVisualStyleBackColor = True
        '
        'rfid_txt_1
        '
        Me.rfid_txt_1.Location = New System.Drawing.Point(12, 33)
        Me.rfid_txt_1.Name = "rfid_txt_1"
        Me.rfid_txt_1.Size = New System.Drawing.Size(334, 181)
        Me.rfid_txt_1.TabIndex = 2
        Me.rfid_txt_1.Text = "Label1"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel5.Controls.Add(Me.txtDLE)
        Me.Panel5.Controls.Add(Me.ToolLang)
        Me.Panel5.Controls.Add(Me.DGVpc)
        Me.Panel5.Controls.Add(Me.Login_box)
        Me.Panel5.Controls.Add(Me.box_lock)
        Me.Panel5.Location = New System.Drawing.Point(84, 326)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(751, 338)
        Me.Panel5.TabIndex = 6
        Me.Panel5.Visible = False
        '
        'txtDLE
        '
        Me.txtDLE.AutoSize = True
        Me.txtDLE.BackColor = System.Drawing.Color.Transparent
        Me.txtDLE.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDLE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtDLE.Location = New System.Drawing.Point(6, 320)
        Me.txtDLE.Name = "txtDLE"
        Me.txtDLE.Size = New System.Drawing.Size(0, 13)
        Me.txtDLE.TabIndex = 25
        '
        'ToolLang
        '
        Me.ToolLang.BackColor = System.Drawing.Color.Transparent
        Me.ToolLang.Controls.Add(Me.lng_en)
        Me.ToolLang.Controls.Add(Me.lng_cz)
        Me.ToolLang.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolLang.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.ToolLang.Location = New System.Drawing.Point(12, 73)
        Me.ToolLang.Name = "ToolLang"
        Me.ToolLang.Size = New System.Drawing.Size(342, 66)
        Me.ToolLang.TabIndex = 7
        Me.ToolLang.TabStop = False
        Me.ToolLang.Text = "GroupBox1"
        '
        'lng_en
        '
        Me.lng_en.AutoSize = True
        Me.lng_en.Location = New System.Drawing.Point(88, 28)
        Me.lng_en.Name = "lng_en"
        Me.lng_en.Size = New System.Drawing.Size(67, 21)
        Me.lng_en.TabIndex = 8
        Me.lng_en.TabStop = True
        Me.lng_en.Tag = "en-US"
        Me.lng_en.Text = "English"
        Me.lng_en.UseVisualStyleBackColor = True
        '
        'lng_cz
        '
        Me.lng_cz.AutoSize = True
        Me.lng_cz.Location = New System.Drawing.Point(11, 28)
        Me.lng_cz.Name = "lng_cz"
        Me.lng_cz.Size = New System.Drawing.Size(68, 21)
        Me.lng_cz.TabIndex = 7
        Me.lng_cz.TabStop = True
        Me.lng_cz.Tag = "cs-CZ"
        Me.lng_cz.Text = "Čeština"
        Me.lng_cz.UseVisualStyleBackColor = True
        '
        'DGVpc
        '
        Me.DGVpc.AllowUserToAddRows = False
        Me.DGVpc.AllowUserToDeleteRows = False
        Me.DGVpc.AllowUserToResizeColumns = False
        Me.DGVpc.AllowUserToResizeRows = False
        Me.DGVpc.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVpc.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGVpc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVpc.DefaultCellStyle = DataGridViewCellStyle4
        Me.DGVpc.GridColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.DGVpc.Location = New System.Drawing.Point(369, 0)
        Me.DGVpc.Margin = New System.Windows.Forms.Padding(0)
        Me.DGVpc.MultiSelect = False
        Me.DGVpc.Name = "DGVpc"
        Me.DGVpc.ReadOnly = True
        Me.DGVpc.RowHeadersVisible = False
        Me.DGVpc.Size = New System.Drawing.Size(382, 338)
        Me.DGVpc.TabIndex = 6
        '
        'Login_box
        '
        Me.Login_box.BackColor = System.Drawing.Color.Transparent
        Me.Login_box.Controls.Add(Me.sendcode_5)
        Me.Login_box.Controls.Add(Me.Login_kode)
        Me.Login_box.Controls.Add(Me.Login_email)
        Me.Login_box.Controls.Add(Me.Login_login)
        Me.Login_box.Controls.Add(Me.Login_text)
        Me.Login_box.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Login_box.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.Login_box.Location = New System.Drawing.Point(12, 145)
        Me.Login_box.Name = "Login_box"
        Me.Login_box.Size = New System.Drawing.Size(342, 144)
        Me.Login_box.TabIndex = 5
        Me.Login_box.TabStop = False
        Me.Login_box.Text = "GroupBox1"
        '
        'sendcode_5
        '
        Me.sendcode_5.Location = New System.Drawing.Point(236, 68)
        Me.sendcode_5.Name = "sendcode_5"
        Me.sendcode_5.Size = New System.Drawing.Size(98, 28)
        Me.sendcode_5.TabIndex = 5
        Me.sendcode_5.Tag = "1"
        Me.sendcode_5.Text = "Send code"
        Me.sendcode_5.UseVisualStyleBackColor = True
        '
        'Login_kode
        '
        Me.Login_kode.Location = New System.Drawing.Point(6, 104)
        Me.Login_kode.Name = "Login_kode"
        Me.Login_kode.Size = New System.Drawing.Size(224, 25)
        Me.Login_kode.TabIndex = 4
        Me.Login_kode.Tag = "hol_2"
        '
        'Login_email
        '
        Me.Login_email.Location = New System.Drawing.Point(6, 70)
        Me.Login_email.Name = "Login_email"
        Me.Login_email.Size = New System.Drawing.Size(224, 25)
        Me.Login_email.TabIndex = 3
        Me.Login_email.Tag = "hol_1"
        '
        'Login_login
        '
        Me.Login_login.Enabled = False
        Me.Login_login.Location = New System.Drawing.Point(236, 102)
        Me.Login_login.Name = "Login_login"
        Me.Login_login.Size = New System.Drawing.Size(98, 28)
        Me.Login_login.TabIndex = 2
        Me.Login_login.Tag = "1"
        Me.Login_login.Text = "Potvrdit"
        Me.Login_login.UseVisualStyleBackColor = True
        '
        'Login_text
        '
        Me.Login_text.Location = New System.Drawing.Point(6, 21)
        Me.Login_text.Name = "Login_text"
        Me.Login_text.Size = New System.Drawing.Size(328, 46)
        Me.Login_text.TabIndex = 1
        Me.Login_text.Text = "Pro správu svých zařízení ověřte svůj email."
        '
        'box_lock
        '
        Me.box_lock.BackColor = System.Drawing.Color.Transparent
        Me.box_lock.Controls.Add(Me.btAppLock)
        Me.box_lock.Controls.Add(Me.txtAppPass)
        Me.box_lock.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.box_lock.ForeColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.box_lock.Location = New System.Drawing.Point(12, 10)
        Me.box_lock.Name = "box_lock"
        Me.box_lock.Size = New System.Drawing.Size(342, 57)
        Me.box_lock.TabIndex = 9
        Me.box_lock.TabStop = False
        Me.box_lock.Text = "Application security"
        '
        'btAppLock
        '
        Me.btAppLock.Location = New System.Drawing.Point(236, 20)
        Me.btAppLock.Name = "btAppLock"
        Me.btAppLock.Size = New System.Drawing.Size(98, 28)
        Me.btAppLock.TabIndex = 11
        Me.btAppLock.Tag = "1"
        Me.btAppLock.Text = "Lock app"
        Me.btAppLock.UseVisualStyleBackColor = True
        '
        'txtAppPass
        '
        Me.txtAppPass.Location = New System.Drawing.Point(9, 22)
        Me.txtAppPass.Name = "txtAppPass"
        Me.txtAppPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAppPass.Size = New System.Drawing.Size(221, 25)
        Me.txtAppPass.TabIndex = 10
        Me.txtAppPass.Tag = "hol_4"
        '
        'frmHlavni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(820, 500)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pn_Top)
        Me.Controls.Add(Me.lb_Verze)
        Me.Controls.Add(Me.ToolLicence)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmHlavni"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WinTagEnter"
        Me.Panel1.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pn_CreateLogin.ResumeLayout(False)
        Me.pn_CreateLogin.PerformLayout()
        Me.pn_Top.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.licence_box_1.ResumeLayout(False)
        Me.licence_box_1.PerformLayout()
        Me.licence_box_5.ResumeLayout(False)
        Me.licence_box_3.ResumeLayout(False)
        Me.licence_box_3.PerformLayout()
        Me.licence_box_2.ResumeLayout(False)
        Me.licence_box_2.PerformLayout()
        Me.licence_box_4.ResumeLayout(False)
        Me.licence_box_4.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.rfid_2.ResumeLayout(False)
        Me.rfid_3.ResumeLayout(False)
        Me.rfid_4.ResumeLayout(False)
        Me.rfid_1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ToolLang.ResumeLayout(False)
        Me.ToolLang.PerformLayout()
        CType(Me.DGVpc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Login_box.ResumeLayout(False)
        Me.Login_box.PerformLayout()
        Me.box_lock.ResumeLayout(False)
        Me.box_lock.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
