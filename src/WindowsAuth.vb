' Verifies a Windows password by asking LogonUser for an interactive logon after splitting any
' domain out of the user name, and tells whether the current user belongs to a domain.
Imports System.Runtime.InteropServices

Public Class WindowsAuth
    Private Const LOGON32_LOGON_INTERACTIVE As Integer = 2
    Private Const LOGON32_PROVIDER_DEFAULT As Integer = 0

    <DllImport("advapi32.dll", SetLastError:=True, CharSet:=CharSet.Unicode)>
    Private Shared Function LogonUser(lpszUsername As String, lpszDomain As String, lpszPassword As String, dwLogonType As Integer, dwLogonProvider As Integer,
                                      ByRef phToken As IntPtr) As Boolean
    End Function

    Public Shared Function OveritWindowsHeslo(username As String, password As String) As Boolean
        Dim tokenHandle As IntPtr = IntPtr.Zero
        Dim uname As String = username
        Dim udomain As String = Environment.UserDomainName

        If username.Contains("\") Then
            Dim parts = username.Split("\"c)
            udomain = parts(0)
            uname = parts(1)
        ElseIf username.Contains("@") Then
            Dim parts = username.Split("@"c)
            uname = parts(0)
            udomain = parts(1).Split("."c)(0)
        Else
            uname = username
        End If

        Return LogonUser(uname, udomain, password, LOGON32_LOGON_INTERACTIVE, LOGON32_PROVIDER_DEFAULT, tokenHandle)
    End Function

    ''' <summary>
    ''' A local account reports the machine name as its domain, so only a different name counts as a
    ''' domain.
    ''' </summary>
    Public Shared Function JeVDomene() As Boolean
        Return Not String.IsNullOrEmpty(Environment.UserDomainName) _
            AndAlso Not Environment.UserDomainName.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase)
    End Function
End Class
