' Derives machine-bound codes and license keys from the network adapter address that
' modMerge.getMacAddress returns. GetUniqueCode and GenerateLicenseKey hash text with MD5 and
' format the first 28 hex digits as seven hyphen-separated groups of four. CreateLicenseKey and
' ValidateLicenseKey instead pass a secret built from that address through EncryptSecretPassword
' to the SKGL generator and validator. Validation always uses the secret of the machine it runs
' on, which matches what CreateLicenseKey uses when it is called without secretText.
Imports System.Security
Imports SKGL

Namespace LicenseKeyGenerator
Class Program
    ''' <summary>
    ''' Lower-cased and appended to the adapter address in GetUniqueCode, so changing it changes
    ''' every unique code.
    ''' </summary>
    Private Shared clientIdentificationId As String = "LpMerge"

    Public Shared Function GetUniqueCode() As String
        Dim uniqueId = ""

        Try
            ' The hashed text is "<address>-lpmerge"; any exception leaves the result empty rather
            ' than propagating.
            Dim macAddress As String = modMerge.getMacAddress()
            Dim uniqueBase As String = macAddress & "-" & clientIdentificationId.ToLower
            uniqueId = FormatLicenseKey(GetMd5Sum(uniqueBase))
        Catch ex As Exception

        End Try
        Return uniqueId
    End Function
    ''' <summary>
    ''' Uses the same hash and format as GetUniqueCode, but over the given text alone, with no
    ''' adapter address.
    ''' </summary>
    Private Shared Function GenerateLicenseKey(productIdentifier As String) As String
        Return FormatLicenseKey(GetMd5Sum(productIdentifier))
    End Function
    ''' <summary>
    ''' Encodes the text as UTF-16 little-endian, two bytes per character, hashes it with MD5 and
    ''' returns the 16-byte digest as 32 uppercase hex digits; for example, a 3-character input
    ''' hashes a 6-byte buffer.
    ''' </summary>
    Private Shared Function GetMd5Sum(productIdentifier As String) As String
        ' First we need to convert the string into bytes, 
        ' which means using a text encoder.
        Dim encoder As System.Text.Encoder = System.Text.Encoding.Unicode.GetEncoder()
        ' Create a buffer large enough to hold the string
        Dim buffer As Byte() = New Byte(productIdentifier.Length * 2 - 1) {}
        encoder.GetBytes(productIdentifier.ToCharArray(), 0, productIdentifier.Length, buffer, 0, True)
        ' Now that we have a byte array we can ask the CSP to hash it
        Dim md5 As System.Security.Cryptography.MD5 = New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim result As Byte() = md5.ComputeHash(buffer)
        ' Build the final string by converting each byte
        ' into hex and appending it to a StringBuilder
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder()
        For i As Integer = 0 To result.Length - 1
            ' X2 pads each byte to two digits, so byte 10 becomes "0A" and the output length stays
            ' fixed at 32.
            sb.Append(result(i).ToString("X2"))
        Next
        ' And return it
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Needs at least 28 characters or Substring throws. Each outer pass copies four characters,
    ''' then sets i to the last index copied so that Next moves on to the next group. After the
    ''' group ending at index 27, start is 28 and the loop exits before a trailing hyphen. A
    ''' 32-digit hash thus yields 7 groups: 28 characters plus 6 hyphens, 34 in total.
    ''' </summary>
    Private Shared Function FormatLicenseKey(productIdentifier As String) As String
        productIdentifier = productIdentifier.Substring(0, 28).ToUpper
        Dim ArrID As Char() = productIdentifier.ToCharArray()
        Dim strLic As New System.Text.StringBuilder

        Dim start As Integer = 0

        For i As Integer = 0 To 27

            For start = i To 4 + i - 1
                strLic.Append(ArrID(start))
            Next

            If start = 28 Then
                Exit For
            End If

            i = start - 1
            strLic.Append("-")

        Next

        Return strLic.ToString
    End Function
    ''' <summary>
    ''' Without secretText, the current adapter address is the secret. The static IsBusy flag keeps
    ''' its value across calls, so a call made while another is in progress leaves the Try at once
    ''' and returns the initial empty value; exceptions are swallowed.
    ''' </summary>
    Public Shared Function CreateLicenseKey(Optional ByVal secretText As String = Nothing) As String
        Dim LicenseKey As String = ""

        If String.IsNullOrEmpty(secretText) Then
            secretText = modMerge.getMacAddress()
        End If

        Try
            Static Dim IsBusy As Boolean = False
            If IsBusy = True Then Exit Try
            IsBusy = True

            LicenseKey = False

            ' An eight-element array (indices 0 to 7) with only the first feature switched on.
            Dim mylicFeatures(7) As Boolean
            Dim MyLicenseConfig As New SerialKeyConfiguration
            mylicFeatures(0) = True
            MyLicenseConfig.Features = mylicFeatures

            Dim MyLicenseKey As New SKGL.Generate(MyLicenseConfig)

            MyLicenseKey.secretPhase = EncryptSecretPassword(secretText)
            LicenseKey = MyLicenseKey.doKey(999)
            MyLicenseKey = Nothing
            IsBusy = False
        Catch ex As Exception

        End Try
        Return LicenseKey
    End Function

    ''' <summary>
    ''' Builds the secret from this machine's adapter address exactly as CreateLicenseKey does by
    ''' default; any exception yields False.
    ''' </summary>
    Public Shared Function ValidateLicenseKey(LicenseKey As String) As Boolean
        Dim isOK As Boolean = False
        Try
            Dim MyLicenseKey As New SKGL.Validate
            Dim isExpired As Boolean = False
            Dim secretText As String = modMerge.getMacAddress()

            MyLicenseKey.secretPhase = EncryptSecretPassword(secretText)
            MyLicenseKey.Key = LicenseKey
            isOK = MyLicenseKey.IsValid
        Catch ex As Exception

        End Try
        Return isOK
    End Function
End Class
End Namespace
