<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlatba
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlatba))
        PB_QR_1 = New PictureBox()
        RtInfo = New RichTextBox()
        pn_Top = New Panel()
        pnClose = New Panel()
        CType(PB_QR_1, ComponentModel.ISupportInitialize).BeginInit()
        pn_Top.SuspendLayout()
        SuspendLayout()
        ' 
        ' PB_QR_1
        ' 
        PB_QR_1.BackgroundImageLayout = ImageLayout.Center
        PB_QR_1.Location = New Point(528, 234)
        PB_QR_1.Name = "PB_QR_1"
        PB_QR_1.Size = New Size(100, 100)
        PB_QR_1.TabIndex = 1
        PB_QR_1.TabStop = False
        ' 
        ' RtInfo
        ' 
        RtInfo.BackColor = Color.FromArgb(CByte(0), CByte(0), CByte(64))
        RtInfo.BorderStyle = BorderStyle.None
        RtInfo.ForeColor = Color.FromArgb(CByte(29), CByte(135), CByte(178))
        RtInfo.Location = New Point(39, 112)
        RtInfo.Name = "RtInfo"
        RtInfo.ReadOnly = True
        RtInfo.Size = New Size(357, 332)
        RtInfo.TabIndex = 3
        RtInfo.TabStop = False
        RtInfo.Text = ""
        ' 
        ' pn_Top
        ' 
        pn_Top.BackColor = Color.Transparent
        pn_Top.Controls.Add(pnClose)
        pn_Top.Dock = DockStyle.Top
        pn_Top.Location = New Point(0, 0)
        pn_Top.Name = "pn_Top"
        pn_Top.Size = New Size(784, 40)
        pn_Top.TabIndex = 24
        ' 
        ' pnClose
        ' 
        pnClose.BackgroundImage = CType(resources.GetObject("pnClose.BackgroundImage"), Image)
        pnClose.BackgroundImageLayout = ImageLayout.Center
        pnClose.Dock = DockStyle.Right
        pnClose.Location = New Point(724, 0)
        pnClose.Name = "pnClose"
        pnClose.Size = New Size(60, 40)
        pnClose.TabIndex = 0
        ' 
        ' frmPlatba
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        BackgroundImageLayout = ImageLayout.Center
        ClientSize = New Size(784, 500)
        Controls.Add(pn_Top)
        Controls.Add(RtInfo)
        Controls.Add(PB_QR_1)
        FormBorderStyle = FormBorderStyle.None
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Name = "frmPlatba"
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Form2"
        CType(PB_QR_1, ComponentModel.ISupportInitialize).EndInit()
        pn_Top.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents PB_QR_1 As PictureBox
    Friend WithEvents RtInfo As RichTextBox
    Friend WithEvents pn_Top As Panel
    Friend WithEvents pnClose As Panel
End Class
