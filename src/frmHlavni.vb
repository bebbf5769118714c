' Declares part of the main window form: the controls for language choice, RFID slots, licence
' activation and an app lock panel, plus the clean-up of the designer's component container. It
' also imports two Win32 calls and the caption hit-test code; ReleaseCapture followed by
' SendMessage with HTCAPTION is the common Win32 way to drag a window by its client area.
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Threading.Thread
Imports Microsoft.VisualBasic.Logging
Imports Newtonsoft.Json
Imports QRCoder

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmHlavni
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form dispose its handle even if disposing the container throws.
        Try
            ' disposing is False when called from the finalizer, where managed objects must not be
            ' touched; components stays Nothing if no designer component was added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, Handles clauses bind to these fields, so assigning a new control moves the
    ''' handlers to it.
    ''' </summary>
    Friend WithEvents lng_en As RadioButton
    Friend WithEvents btLicencePrice As Button
    Friend WithEvents rfid_1 As GroupBox
    Friend WithEvents rfid_2 As GroupBox
    Friend WithEvents rfid_txt_1 As Label
    Friend WithEvents rfid_bt_1 As Button
    Friend WithEvents rfid_txt_2 As Label
    Friend WithEvents rfid_bt_2 As Button
    Friend WithEvents bt_rfid As Button
    Friend WithEvents licence_box_4 As GroupBox
    Friend WithEvents email_4 As TextBox
    Friend WithEvents code_4 As TextBox
    Friend WithEvents sendcode_4 As Button
    Friend WithEvents aktivovat_4 As Button
    Friend WithEvents licence_4 As Label
    Friend WithEvents licence_box_5 As GroupBox
    Friend WithEvents licence_5 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents rfid_3 As GroupBox
    Friend WithEvents rfid_txt_3 As Label
    Friend WithEvents rfid_bt_3 As Button
    Friend WithEvents rfid_4 As GroupBox
    Friend WithEvents rfid_txt_4 As Label
    Friend WithEvents rfid_bt_4 As Button
    Friend WithEvents btLogin As Button
    Friend WithEvents txtDLE As Label
    Friend WithEvents box_lock As GroupBox
    Friend WithEvents txtAppPass As TextBox
    Friend WithEvents btAppLock As Button
    Friend WithEvents BTchangePass As Button

    ''' <summary>
    ''' Stays Nothing until something assigns a reader.
    ''' </summary>
    Private ActiveReader As RFIDReader

    ''' <summary>
    ''' The Win32 hit-test value that marks the title bar.
    ''' </summary>
    Const HTCAPTION As Integer = &H2

    <DllImport("user32.dll")>
    Private Shared Sub ReleaseCapture()
    End Sub

    <DllImport("user32.dll")>
    Private Shared Function SendMessage(hWnd As IntPtr, msg As Integer, wParam As Integer, lParam As Integer) As Integer
    End Function
    ''' <summary>
    ''' Dim at class level makes this a Private field that starts as False.
    ''' </summary>
    Dim ExpiredInfo As Boolean
End Class
