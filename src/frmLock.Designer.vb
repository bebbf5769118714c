<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLock
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLock))
        TextBox1 = New TextBox()
        pnClose = New Panel()
        lbPass = New Label()
        btAppUnLock = New Button()
        SuspendLayout()
        ' 
        ' TextBox1
        ' 
        resources.ApplyResources(TextBox1, "TextBox1")
        TextBox1.Name = "TextBox1"
        ' 
        ' pnClose
        ' 
        pnClose.BackColor = Color.Transparent
        resources.ApplyResources(pnClose, "pnClose")
        pnClose.Name = "pnClose"
        pnClose.Tag = "5"
        ' 
        ' lbPass
        ' 
        resources.ApplyResources(lbPass, "lbPass")
        lbPass.Name = "lbPass"
        ' 
        ' btAppUnLock
        ' 
        resources.ApplyResources(btAppUnLock, "btAppUnLock")
        btAppUnLock.Name = "btAppUnLock"
        btAppUnLock.UseVisualStyleBackColor = True
        ' 
        ' frmLock
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(btAppUnLock)
        Controls.Add(lbPass)
        Controls.Add(pnClose)
        Controls.Add(TextBox1)
        DoubleBuffered = True
        FormBorderStyle = FormBorderStyle.None
        Name = "frmLock"
        ShowIcon = False
        ShowInTaskbar = False
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents pnClose As Panel
    Friend WithEvents lbPass As Label
    Friend WithEvents btAppUnLock As Button
End Class
