<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMyMsgbox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMyMsgbox))
        Me.pnClose = New System.Windows.Forms.Panel()
        Me.pnButtons = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'pnClose
        '
        Me.pnClose.BackColor = System.Drawing.Color.Transparent
        Me.pnClose.BackgroundImage = CType(resources.GetObject("pnClose.BackgroundImage"), System.Drawing.Image)
        Me.pnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnClose.Location = New System.Drawing.Point(347, 10)
        Me.pnClose.Name = "pnClose"
        Me.pnClose.Size = New System.Drawing.Size(40, 30)
        Me.pnClose.TabIndex = 1
        Me.pnClose.Tag = "5"
        '
        'pnButtons
        '
        Me.pnButtons.BackColor = System.Drawing.Color.Transparent
        Me.pnButtons.Location = New System.Drawing.Point(80, 145)
        Me.pnButtons.Name = "pnButtons"
        Me.pnButtons.Size = New System.Drawing.Size(320, 43)
        Me.pnButtons.TabIndex = 2
        '
        'frmMyMsgbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(400, 200)
        Me.Controls.Add(Me.pnButtons)
        Me.Controls.Add(Me.pnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMyMsgbox"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMyMsgbox"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnClose As Panel
    Friend WithEvents pnButtons As Panel
End Class
