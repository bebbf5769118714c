<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmail))
        pnClose = New Panel()
        pnButtons = New Panel()
        Email_box = New GroupBox()
        sendcode = New Button()
        Login_kode = New TextBox()
        Login_email = New TextBox()
        LicenceLoad_1 = New Button()
        box_id_pc = New GroupBox()
        LicenceLoad_2 = New Button()
        Email_box.SuspendLayout()
        box_id_pc.SuspendLayout()
        SuspendLayout()
        ' 
        ' pnClose
        ' 
        pnClose.BackColor = Color.Transparent
        pnClose.BackgroundImage = CType(resources.GetObject("pnClose.BackgroundImage"), Image)
        pnClose.BackgroundImageLayout = ImageLayout.Stretch
        pnClose.Location = New Point(548, 12)
        pnClose.Name = "pnClose"
        pnClose.Size = New Size(40, 30)
        pnClose.TabIndex = 2
        pnClose.Tag = "5"
        ' 
        ' pnButtons
        ' 
        pnButtons.BackColor = Color.Transparent
        pnButtons.Location = New Point(384, 145)
        pnButtons.Name = "pnButtons"
        pnButtons.Size = New Size(212, 43)
        pnButtons.TabIndex = 3
        ' 
        ' Email_box
        ' 
        Email_box.BackColor = Color.Transparent
        Email_box.Controls.Add(sendcode)
        Email_box.Controls.Add(Login_kode)
        Email_box.Controls.Add(Login_email)
        Email_box.Controls.Add(LicenceLoad_1)
        Email_box.Font = New Font("Segoe UI", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Email_box.ForeColor = Color.FromArgb(CByte(29), CByte(135), CByte(178))
        Email_box.Location = New Point(25, 50)
        Email_box.Name = "Email_box"
        Email_box.Size = New Size(342, 118)
        Email_box.TabIndex = 6
        Email_box.TabStop = False
        Email_box.Text = "Pomocí emailu"
        ' 
        ' sendcode
        ' 
        sendcode.Location = New Point(236, 33)
        sendcode.Name = "sendcode"
        sendcode.Size = New Size(98, 28)
        sendcode.TabIndex = 5
        sendcode.Tag = "1"
        sendcode.Text = "Send code"
        sendcode.UseVisualStyleBackColor = True
        ' 
        ' Login_kode
        ' 
        Login_kode.Location = New Point(6, 69)
        Login_kode.Name = "Login_kode"
        Login_kode.Size = New Size(224, 25)
        Login_kode.TabIndex = 4
        Login_kode.Tag = "hol_2"
        ' 
        ' Login_email
        ' 
        Login_email.Location = New Point(6, 35)
        Login_email.Name = "Login_email"
        Login_email.Size = New Size(224, 25)
        Login_email.TabIndex = 3
        Login_email.Tag = "hol_1"
        ' 
        ' LicenceLoad_1
        ' 
        LicenceLoad_1.Enabled = False
        LicenceLoad_1.Location = New Point(236, 67)
        LicenceLoad_1.Name = "LicenceLoad_1"
        LicenceLoad_1.Size = New Size(98, 28)
        LicenceLoad_1.TabIndex = 2
        LicenceLoad_1.Tag = "1"
        LicenceLoad_1.Text = "Načíst"
        LicenceLoad_1.UseVisualStyleBackColor = True
        ' 
        ' box_id_pc
        ' 
        box_id_pc.BackColor = Color.Transparent
        box_id_pc.Controls.Add(LicenceLoad_2)
        box_id_pc.Font = New Font("Segoe UI", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        box_id_pc.ForeColor = Color.FromArgb(CByte(29), CByte(135), CByte(178))
        box_id_pc.Location = New Point(376, 50)
        box_id_pc.Name = "box_id_pc"
        box_id_pc.Size = New Size(200, 79)
        box_id_pc.TabIndex = 7
        box_id_pc.TabStop = False
        box_id_pc.Text = "Pomocí ID PC"
        ' 
        ' LicenceLoad_2
        ' 
        LicenceLoad_2.Location = New Point(15, 33)
        LicenceLoad_2.Name = "LicenceLoad_2"
        LicenceLoad_2.Size = New Size(170, 28)
        LicenceLoad_2.TabIndex = 2
        LicenceLoad_2.Tag = "1"
        LicenceLoad_2.Text = "Načíst Licenci"
        LicenceLoad_2.UseVisualStyleBackColor = True
        ' 
        ' frmEmail
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        BackgroundImageLayout = ImageLayout.Stretch
        ClientSize = New Size(600, 200)
        Controls.Add(box_id_pc)
        Controls.Add(Email_box)
        Controls.Add(pnButtons)
        Controls.Add(pnClose)
        FormBorderStyle = FormBorderStyle.None
        Name = "frmEmail"
        StartPosition = FormStartPosition.CenterParent
        Text = "frmEmail"
        Email_box.ResumeLayout(False)
        Email_box.PerformLayout()
        box_id_pc.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents pnClose As Panel
    Friend WithEvents pnButtons As Panel
    Friend WithEvents Email_box As GroupBox
    Friend WithEvents sendcode As Button
    Friend WithEvents Login_kode As TextBox
    Friend WithEvents Login_email As TextBox
    Friend WithEvents LicenceLoad_1 As Button
    Friend WithEvents box_id_pc As GroupBox
    Friend WithEvents LicenceLoad_2 As Button
End Class
