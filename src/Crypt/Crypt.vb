Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Namespace Crypt
    Module Hash
        ''' <summary>
        ''' Hash a value with the MD5 algorithm
        ''' </summary>
        ''' <param name="data"></param>
        ''' <returns></returns>
        Public Function MD5hash(ByVal data() As Byte) As Byte()
            Dim md5 As New MD5CryptoServiceProvider
            Dim computedHash() As Byte = md5.ComputeHash(data)
            Return computedHash
        End Function
        Public Function getMd5Hash(ByVal input As String) As String
            ' Create a new instance of the MD5CryptoServiceProvider object.
            Dim md5Hasher As New MD5CryptoServiceProvider()

            ' Convert the input string to a byte array and compute the hash.
            Dim data As Byte() = md5Hasher.ComputeHash(Encoding.Default.GetBytes(input))

            ' Create a new Stringbuilder to collect the bytes
            ' and create a string.
            Dim sBuilder As New StringBuilder()

            ' Loop through each byte of the hashed data 
            ' and format each one as a hexadecimal string.
            Dim i As Integer
            For i = 0 To data.Length - 1
                sBuilder.Append(data(i).ToString("x2"))
            Next  ' i

            ' Return the hexadecimal string.
            Return sBuilder.ToString()

        End Function

        Public Function verifyMd5Hash(ByVal input As String, ByVal hash As String) As Boolean
            ' Hash the input. 
            Dim hashOfInput As String = getMd5Hash(input)

            ' Create a StringComparer an compare the hashes.
            Dim comparer As StringComparer = StringComparer.OrdinalIgnoreCase

            If 0 = comparer.Compare(hashOfInput, hash) Then
                Return True
            Else
                Return False
            End If

        End Function
    End Module

    Module Crypto
        Private Salt As Byte() = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}

        ''' <summary>
        ''' hashes a password as md5 and then merges it with a salt to use as AES encryption password
        ''' </summary>
        ''' <param name="data"></param>
        ''' <param name="passToHash"></param>
        ''' <returns></returns>
        Function EncryptWithHash(data As String, passToHash As String) As String
            Dim hashedPass = getMd5Hash(passToHash)
            Dim enc = Encrypt(data, hashedPass)
            Return enc
        End Function

        ''' <summary>
        ''' hashes a password as md5  and then merges it with a salt to use as AES encryption password
        ''' </summary>
        ''' <param name="data"></param>
        ''' <param name="passToHash"></param>
        ''' <returns></returns>
        Function DecryptWithHash(data As String, passToHash As String) As String
            Dim hashedPass = getMd5Hash(passToHash)
            Dim enc = Decrypt(data, hashedPass)
            Return enc
        End Function

        ''' <summary>
        ''' encrypt the md5 hash of the data with given password for the signature
        ''' </summary>
        ''' <param name="data"></param>
        ''' <param name="password"></param>
        ''' <returns></returns>
        Function SigCreate(data As String, password As String) As String
            Dim hash = Crypt.Hash.getMd5Hash(data)
            Dim enc = Crypto.Encrypt(hash, password)
            Return enc
        End Function
        ''' <summary>
        ''' to check that a signature is for the given data and password
        ''' </summary>
        ''' <param name="data"></param>
        ''' <param name="password"></param>
        ''' <param name="enc"></param>
        ''' <returns></returns>
        Function SigCheck(data As String, password As String, enc As String) As Boolean
            Try
                Dim hash = Crypto.Decrypt(enc, password)
                Dim ok = Crypt.Hash.verifyMd5Hash(data, hash)
                Return ok
            Catch ex As Exception
            End Try
            Return False
        End Function
        Function Encrypt(ByVal data As String, ByVal password As String) As String
            Dim Key As New Rfc2898DeriveBytes(password, Salt)
            Dim AES As Rijndael = Rijndael.Create()

            AES.Key = Key.GetBytes(32)
            AES.IV = Key.GetBytes(16)

            Dim msEncrypt As New MemoryStream
            Dim csStream As New CryptoStream(msEncrypt, AES.CreateEncryptor, CryptoStreamMode.Write)
            csStream.Write(Encoding.Default.GetBytes(data), 0, Encoding.Default.GetByteCount(data))
            csStream.Close()
            msEncrypt.Close()

            Return Convert.ToBase64String(msEncrypt.ToArray)
        End Function

        Function Decrypt(ByVal data As String, ByVal password As String) As String
            Dim Key As New Rfc2898DeriveBytes(password, Salt)
            Dim AES As Rijndael = Rijndael.Create()

            AES.Key = Key.GetBytes(32)
            AES.IV = Key.GetBytes(16)

            Dim msDecrypt As New MemoryStream
            Dim csStream As New CryptoStream(msDecrypt, AES.CreateDecryptor, CryptoStreamMode.Write)
            csStream.Write(Convert.FromBase64String(data), 0, Convert.FromBase64String(data).Length)
            csStream.Close()
            msDecrypt.Close()

            Return Encoding.Default.GetString(msDecrypt.ToArray)
        End Function

    End Module
End Namespace
