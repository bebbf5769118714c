''' <summary>
''' Vzhled podle uloženého tématu (Settings.Thema): obrázky oken, poloha záložek a barvy prvků.
''' </summary>
Public Module MyGraphics

    Public Class Layout
        Public Property Theme As LayoutTheme
        ''' <summary>
        ''' Y of the row above the tabs: frmHlavni puts the tabs at TopTab + 32, right above the
        ''' panels at y 114.
        ''' </summary>
        Public Property TopTab As Integer = 50
        Public Property Top_img As Image
        Public Property Work_img As Image
    End Class

    Public ReadOnly Property MyActiveLayout As Layout
        Get
            If SettingsManager.Settings?.Thema = LayoutTheme.Light Then
                Return New Layout With {.Theme = LayoutTheme.Light, .Top_img = MyImage.MyImage.WTE_11, .Work_img = MyImage.MyImage.WTE_12}
            End If
            Return New Layout With {.Theme = LayoutTheme.Blue, .Top_img = MyImage.MyImage.WTE_01, .Work_img = MyImage.MyImage.WTE_02}
        End Get
    End Property

    ''' <summary>
    ''' Buttons and text boxes get the theme's colours, also inside panels and group boxes. Labels
    ''' keep the colours from the designer.
    ''' </summary>
    Public Sub ApplyStyle(parent As Control)
        Dim light = MyActiveLayout.Theme = LayoutTheme.Light
        For Each ctrl As Control In parent.Controls
            If TypeOf ctrl Is Button Then
                CType(ctrl, Button).FlatStyle = FlatStyle.Flat
                ctrl.BackColor = If(light, Color.Gainsboro, Color.FromArgb(0, 40, 80))
                ctrl.ForeColor = If(light, Color.Black, Color.White)
            ElseIf TypeOf ctrl Is TextBox Then
                ctrl.BackColor = If(light, Color.White, Color.FromArgb(220, 230, 240))
                ctrl.ForeColor = Color.Black
            End If
            If ctrl.HasChildren Then ApplyStyle(ctrl)
        Next
    End Sub

    Public Sub LoadDGVpublic(grid As DataGridView)
        Dim light = MyActiveLayout.Theme = LayoutTheme.Light
        With grid
            .EnableHeadersVisualStyles = False
            .BackgroundColor = If(light, Color.WhiteSmoke, Color.FromArgb(0, 0, 64))
            .ColumnHeadersDefaultCellStyle.BackColor = If(light, Color.Gainsboro, Color.FromArgb(0, 40, 80))
            .ColumnHeadersDefaultCellStyle.ForeColor = If(light, Color.Black, Color.White)
        End With
    End Sub
End Module
