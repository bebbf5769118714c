' Turns text into Base64 DPAPI ciphertext and back. The UTF-8 bytes are protected under the
' current Windows user's scope together with the fixed Entropy array. Only the same user passing
' the same array can unprotect them; otherwise Unprotect throws.
Imports System.Security.Cryptography
Imports System.Text.Json
Imports Newtonsoft.Json

Public Module Crypt
    Private ReadOnly Entropy As Byte() = {0, 0, 0, 0, 0, 0}

    ' JSON řetězec -> (ulozeno do Base64) string
    Public Function EncryptJsonDpapi(plaintext As String) As String
        Dim data = Text.Encoding.UTF8.GetBytes(plaintext)
        Dim enc = ProtectedData.Protect(data, Entropy, DataProtectionScope.CurrentUser)
        Return Convert.ToBase64String(enc)
    End Function

    ' (Base64) string -> ---> JSON string
    Public Function DecryptJsonDpapi(base64 As String) As String
        Dim enc = Convert.FromBase64String(base64)
        Dim dec = ProtectedData.Unprotect(enc, Entropy, DataProtectionScope.CurrentUser)
        Return Text.Encoding.UTF8.GetString(dec)
    End Function


End Module
