Imports System.Security.Cryptography.X509Certificates

Module modSecurity
    ''' <summary>
    ''' This computer's licence code, ????-????-????-????: each group is a check character from the
    ''' computer's unique code followed by three characters of the adapter address, so dropping the
    ''' first character of each group (as frmAdmin does) gives back the 12 characters of the
    ''' address. Empty when the computer has no adapter address.
    ''' </summary>
    Public Function getLicenseCode() As String
        Dim macAddress As String = getMacAddress()
        If macAddress.Length <> 12 Then Return String.Empty
        Dim uniqueCode() As String = LicenseKeyGenerator.Program.GetUniqueCode().Split("-"c)
        Return String.Join("-", Enumerable.Range(0, 4).Select(Function(i) uniqueCode(i).Substring(0, 1) & macAddress.Substring(i * 3, 3)))
    End Function

    ''' <summary>
    ''' The secret phrase that the key library signs and checks keys with, hashed from the text.
    ''' </summary>
    Public Function EncryptSecretPassword(text As String) As String
        Return Crypt.Hash.getMd5Hash(text)
    End Function

    ''' <summary>
    ''' Reads the Authenticode certificate of the running program; False when it has none.
    ''' </summary>
    Public Function IsExeSigned(ByRef issuer As String, ByRef validFrom As String, ByRef validTo As String) As Boolean
        Try
            Dim certificate As New X509Certificate2(X509Certificate.CreateFromSignedFile(Application.ExecutablePath))
            issuer = certificate.Issuer
            validFrom = certificate.NotBefore.ToString
            validTo = certificate.NotAfter.ToString
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
