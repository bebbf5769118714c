<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyTabSelect
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyTabSelect))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.t_nadpis = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "tab_o_01.png")
        Me.ImageList1.Images.SetKeyName(1, "tab_o_02.png")
        Me.ImageList1.Images.SetKeyName(2, "tab_o_03.png")
        Me.ImageList1.Images.SetKeyName(3, "tab_o_04.png")
        '
        't_nadpis
        '
        Me.t_nadpis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.t_nadpis.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t_nadpis.Location = New System.Drawing.Point(0, 0)
        Me.t_nadpis.Name = "t_nadpis"
        Me.t_nadpis.Size = New System.Drawing.Size(130, 32)
        Me.t_nadpis.TabIndex = 0
        Me.t_nadpis.Text = "Label1"
        Me.t_nadpis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MyTabSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.t_nadpis)
        Me.DoubleBuffered = True
        Me.Name = "MyTabSelect"
        Me.Size = New System.Drawing.Size(130, 32)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents t_nadpis As Label
End Class
