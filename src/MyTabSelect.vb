' Acts as a clickable tab header. Clicking its label makes it active, switches off every other
' MyTabSelect in the same parent and tells frmHlavni which tab to show. The active flag sets the
' background image, the label colour and whether the label is bold. The current layout theme
' chooses which images are used. JazykChange copies the public nadpis field back into the label,
' for example after the language changes.
Imports System.ComponentModel

Public Class MyTabSelect
    Public nadpis As String = "Tab page 1"
    Private _isActive As Boolean = False
    Public Tab As Control
    '*************************************************************
    Public Sub JazykChange()
        t_nadpis.Text = nadpis
        Me.Invalidate()
    End Sub

    Public Property IsActive As Boolean
        Get
            Return _isActive
        End Get
        Set(value As Boolean)
            ' Only a real change redraws, so setting the same value again does not build a new
            ' font.
            If _isActive <> value Then
                _isActive = value
                UpdateVisual()
            End If
        End Set
    End Property
    Private Sub UpdateVisual()

        'obrazek vyberu Tab (tmavé pozadí)
        Dim idxActive As Integer = 0
        Dim idxNoActive As Integer = 1
        ' Any theme other than Light uses images 0 (active) and 1 (inactive). Light moves to 2 and
        ' 3, so an active tab under Light shows image 2.
        Select Case MyGraphics.MyActiveLayout.Theme
            Case LayoutTheme.Light
                idxActive = 2
                idxNoActive = 3
        End Select

        If ImageList1 IsNot Nothing AndAlso ImageList1.Images.Count >= 2 Then
            Me.BackgroundImage = ImageList1.Images(If(_isActive, idxActive, idxNoActive))
        End If

        'nadpis
        t_nadpis.Text = nadpis
        t_nadpis.ForeColor = If(_isActive, Color.FromArgb(0, 170, 230), Color.FromArgb(200, 200, 200))
        ' The new font is built from the old one, which reads its family and size, and only then
        ' is the old one disposed.
        Dim oldFont As Font = t_nadpis.Font
        t_nadpis.Font = New Font(t_nadpis.Font, If(_isActive, FontStyle.Bold, FontStyle.Regular))
        oldFont.Dispose()

    End Sub

    Public Sub ActivateTab()
        ' An already active tab returns at once, so frmHlavni is not notified again and sibling
        ' tabs are not touched.
        If IsActive = False Then
            If Me.Parent IsNot Nothing Then
                For Each container As Control In Me.Parent.Controls
                    If TypeOf container Is MyTabSelect AndAlso container IsNot Me Then
                        DirectCast(container, MyTabSelect).IsActive = False
                    End If
                Next
            End If
            IsActive = True
            frmHlavni.ActivateTab(Me)

        End If
    End Sub
    Private Sub t_nadpis_Click(sender As Object, e As EventArgs) Handles t_nadpis.Click
        ActivateTab()
    End Sub

    Public Sub New()

        ' Toto volání je vyžadováno návrhářem.
        InitializeComponent()

        ' Přidat libovolnou inicializaci po volání InitializeComponent().
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        t_nadpis.Text = nadpis
        UpdateVisual()
    End Sub
End Class
