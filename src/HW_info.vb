' Builds two lowercase hex SHA-256 identifiers. The machine identifier comes from the processor
' ID, the baseboard serial and the product UUID, each read through WMI. The domain identifier
' comes from the current Active Directory domain SID, or from a local text file when the domain
' lookup throws. GetIdentifier supplies each WMI value from the first instance of its class.
Imports System.DirectoryServices.ActiveDirectory
Imports System.IO
Imports System.Management
Imports System.Security.Cryptography
Imports System.Security.Principal
Imports System.Text

Module HW_info
    Public Function GetFingerprint() As String
        ' The three values are joined with no separator. A failed query adds "Unknown", and a
        ' class with no instance or a null property adds nothing.
        Dim rawID As String =  GetIdentifier("Win32_Processor", "ProcessorId") & GetIdentifier("Win32_BaseBoard", "SerialNumber") & GetIdentifier("Win32_ComputerSystemProduct", "UUID")

        Using sha As SHA256 = SHA256.Create()
            Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(rawID))).Replace("-", "").ToLower()
        End Using
    End Function
    
    Private Function GetIdentifier(wmiClass As String, wmiProperty As String) As String
        Try
            Using mc As New ManagementClass(wmiClass)
                Using instances As ManagementObjectCollection = mc.GetInstances()
                    For Each obj As ManagementObject In instances
                        ' Only the first instance counts, so on a machine with several processors
                        ' the others are ignored.
                        Return If(obj(wmiProperty)?.ToString(), "")
                    Next
                End Using
            End Using
        Catch
            Return "Unknown"
        End Try
        return ""
    End Function

    Function GetDomainFingerprint() As String
        Try
            ' --- Vyzkouší AD primárně ---
            Dim gsid() As Byte = CType(Domain.GetCurrentDomain().GetDirectoryEntry().Properties("objectSid").Value, Byte())
            Dim ADInfo As String = New SecurityIdentifier(gsid, 0).Value

            Using sha As SHA256 = SHA256.Create()
                Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(ADInfo))).Replace("-", "").ToLower()
            End Using
        Catch ex As Exception
            ' --- AD nefunguje → záložní test ---
            Dim testFile As String = "C:\ProgramData\WinTagEnter\test-domain.txt"
            If File.Exists(testFile) Then
                Try
                    Dim fileContent As String = File.ReadAllText(testFile, Encoding.UTF8)

                    Using sha As SHA256 = SHA256.Create()
                        Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(fileContent))).Replace("-", "").ToLower()
                    End Using
                Catch ex2 As Exception
                    ' "0" marks that there is no domain identity, and it can never equal a real
                    ' 64-character hash.
                    Return "0" ' stále nedokázalo načíst
                End Try
            Else
                Return "0"
            End If
        End Try
    End Function
End Module
