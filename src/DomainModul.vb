Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Licence souboru domény, jak ji vydává výrobce. Soubor drží JSON payload a podpis výrobce
''' (RSA, SHA-256) nad jeho textem: {"payload": "...", "signature": "base64"}.
''' </summary>
Public Module DomainModul

    ''' <summary>
    ''' The vendor's RSA public key (XML) belongs to the vendor and is not part of this source. Its
    ''' place stays empty, so no file verifies and LoadLicenceFile returns Nothing.
    ''' </summary>
    Private ReadOnly VendorPublicKey As String = ""

    Private CestaDomain As String = "C:\ProgramData\WinTagEnter\domain.lic"

    ' Platnost licence domény (yyyy-MM-dd)
    Public DomainLicenceExpired As String = ""

    ''' <summary>
    ''' A missing, unreadable, unsigned or altered file gives Nothing.
    ''' </summary>
    Public Function LoadLicenceFile() As LicencePayload
        Try
            Dim soubor = JObject.Parse(File.ReadAllText(CestaDomain))
            Dim payload As String = soubor("payload").ToString()
            Using rsa As New RSACryptoServiceProvider()
                rsa.FromXmlString(VendorPublicKey)
                If Not rsa.VerifyData(Encoding.UTF8.GetBytes(payload), "SHA256", Convert.FromBase64String(soubor("signature").ToString())) Then Return Nothing
            End Using
            Return JsonConvert.DeserializeObject(Of LicencePayload)(payload)
        Catch
            Return Nothing
        End Try
    End Function
End Module

Public Class LicencePayload
    Public Property expires As String
    Public Property domain_id As String
    Public Property domain_text As String
    Public Property default_pass As String
End Class
