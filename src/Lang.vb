Imports System.Globalization
Imports System.Resources
Imports System.Threading

''' <summary>
''' Translations are looked up by control name, tag or tool strip item name in the WinTagEnter.Lang
''' resources.
''' </summary>
Public Class Lang
    Public Shared ReadOnly ResourceManager As New ResourceManager("WinTagEnter.Lang", GetType(Lang).Assembly)
    Private Shared ReadOnly SupportedCultures As String() = {"cs-CZ", "en-US"}

    ''' <summary>
    ''' Returns Nothing for a key missing in the current UI culture and its fallbacks. Callers skip
    ''' null or empty results, so untranslated controls keep their text.
    ''' </summary>
    Public Shared Function LNG(key As String) As String
        Return ResourceManager.GetString(key, CultureInfo.CurrentUICulture)
    End Function

    Public Shared Sub PrepnoutJazyk(lang As String)
        ' Only the current thread is switched. LNG reads CurrentUICulture, so the culture must
        ' change before controls are relabelled.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(lang)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(lang)
        ' Saved so the choice is restored on the next start.
        SettingsManager.Settings.UserLang = lang
        SettingsManager.SaveSettings()
        
        ' Aplikovat jazyk na všechny ovládací prvky
        ApplyLanguageToAllControls(frmHlavni)
    End Sub
    
    ''' <summary>
    ''' Aplikuje překlady na všechny ovládací prvky na formuláři
    ''' </summary>
    ''' <param name="parent">Rodičovský ovládací prvek</param>
    Public Shared Sub ApplyLanguageToAllControls(parent As Control)
        ' Walks child controls depth-first. Errors on one control are swallowed so the rest are
        ' still translated.
        For Each ctrl As Control In parent.Controls
            ' Pokusíme se aplikovat české nebo anglické překlady na hlavní texty ovládacích prvků
            Try
                ' Zkusíme Text vlastnost
                Dim textProp = ctrl.GetType().GetProperty("Text")
                ' Only a writable, non-indexed String Text property is set, keyed by the control's
                ' Name.
                If textProp IsNot Nothing AndAlso textProp.CanWrite AndAlso textProp.PropertyType Is GetType(String) AndAlso textProp.GetIndexParameters().Length = 0 Then
                    Dim translation = LNG(ctrl.Name)
                    If Not String.IsNullOrEmpty(translation) Then
                        textProp.SetValue(ctrl, translation)
                    End If
                End If
                
                ' Zkusíme PlaceholderText vlastnost pro prvky s hint
                If ctrl.Tag IsNot Nothing AndAlso ctrl.Tag.ToString().StartsWith("hol_") Then
                    ' Placeholder keys come from Tag, which must start with "hol_".
                    Dim placeholderProp = ctrl.GetType().GetProperty("PlaceholderText")
                    If placeholderProp IsNot Nothing AndAlso placeholderProp.CanWrite Then
                        Dim translation = LNG(ctrl.Tag.ToString())
                        If Not String.IsNullOrEmpty(translation) Then
                            placeholderProp.SetValue(ctrl, translation)
                        End If
                    End If
                End If
            Catch
            End Try
           
            ' Rekurzivně, pokud obsahuje podřízené prvky
            If ctrl.HasChildren Then
                ApplyLanguageToAllControls(ctrl)
            End If
            
            ' Aplikace na položky ToolStrip
            If TypeOf ctrl Is ToolStrip Then
                ' Tool strip items are not controls, so the Controls walk never reaches them and
                ' they are handled separately.
                ApplyLanguageToToolStrip(CType(ctrl, ToolStrip))
            End If
        Next
    
        ' method not exists for other controls
        For Each ctrl As Control In parent.Controls
            ' This second pass covers only direct children of parent. It sets nadpis from the Name
            ' key where there is one, then calls JazykChange.
            If TypeOf ctrl Is MyTabSelect Then
                Dim ts As MyTabSelect = CType(ctrl, MyTabSelect)
                If Not String.IsNullOrEmpty(LNG(ts.Name)) Then ts.nadpis = LNG(ts.Name)
                ts.JazykChange()
            End If
        Next

        ' Aktualizace menu
        Select Case SettingsManager.Settings.UserLang
            ' Only the menu item matching the stored code exactly is checked. Any other value
            ' leaves both items unchanged.
            Case "en-US"    ' english
                frmHlavni.lng_en.Checked = True
            Case "cs-CZ"    ' czech
                frmHlavni.lng_cz.Checked = True
        End Select
    End Sub
    
    ''' <summary>
    ''' Aplikuje překlady na položky v ToolStrip
    ''' </summary>
    Private Shared Sub ApplyLanguageToToolStrip(ts As ToolStrip)
        For Each item As ToolStripItem In ts.Items
            ApplyLanguageToToolStripItem(item)
        Next
    End Sub
    
    ''' <summary>
    ''' Aplikuje překlady na položku v ToolStrip a její podpoložky
    ''' </summary>
    Private Shared Sub ApplyLanguageToToolStripItem(item As ToolStripItem)
        ' Zkusíme načíst překlad pro položku podle jejího jména
        Try
            Dim translation = LNG(item.Name)
            If Not String.IsNullOrEmpty(translation) Then
                item.Text = translation
            End If
        Catch
            ' Ignorujeme chyby při aplikaci překladu
        End Try
        
        ' Rekurzivne pro podpolozky
        If TypeOf item is ToolStripDropDownItem Then
            Dim dropDownItem As ToolStripDropDownItem = CType(item, ToolStripDropDownItem)
            ' Recurses so nested drop-down menus at any depth are translated.
            For Each subItem As ToolStripItem In dropDownItem.DropDownItems
                ApplyLanguageToToolStripItem(subItem)
            Next
        End If
    End Sub
End Class
