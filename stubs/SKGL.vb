' Stand-in for the SKGL serial key library, which no registry serves. Written from the program's
' calls alone: Generate.doKey makes a key of the form ?????-?????-?????-????? that carries the
' day it was made, its days of validity and the feature bits, signed with an HMAC of the secret
' phrase; Validate.IsValid is True only for a key signed with the same secret phrase.
Imports System.Security.Cryptography
Imports System.Text

Namespace SKGL

    Public Class SerialKeyConfiguration
        Public Property Features As Boolean() = New Boolean(7) {}
    End Class

    Public Class Generate
        Private ReadOnly configuration As SerialKeyConfiguration

        Public Sub New(configuration As SerialKeyConfiguration)
            Me.configuration = configuration
        End Sub

        Public Property secretPhase As String

        ''' <summary>
        ''' A key valid for timeLeft days from today.
        ''' </summary>
        Public Function doKey(timeLeft As Integer) As String
            Dim made As Integer = CInt((Date.Today - New Date(2000, 1, 1)).TotalDays)
            Dim features As Integer = 0
            For i As Integer = 0 To Math.Min(7, configuration.Features.Length - 1)
                If configuration.Features(i) Then features = features Or (1 << i)
            Next
            Dim payload As Byte() = {CByte(made >> 8 And &HFF), CByte(made And &HFF), CByte(timeLeft >> 8 And &HFF), CByte(timeLeft And &HFF), CByte(features)}
            Return KeyCode.Encode(payload, secretPhase)
        End Function
    End Class

    Public Class Validate
        Public Property secretPhase As String
        Public Property Key As String

        Public ReadOnly Property IsValid As Boolean
            Get
                Return KeyCode.Decode(Key, secretPhase) IsNot Nothing
            End Get
        End Property
    End Class

    ''' <summary>
    ''' 5 bytes of payload and 7 bytes of signature, written as 20 symbols of 5 bits.
    ''' </summary>
    Friend Module KeyCode
        Private Const Symbols As String = "ABCDEFGHJKLMNPQRSTUVWXYZ23456789"
        Private Const PayloadLength As Integer = 5
        Private Const SignatureLength As Integer = 7

        Private Function Sign(payload As Byte(), secret As String) As Byte()
            Using hmac As New HMACSHA256(Encoding.UTF8.GetBytes(If(secret, "")))
                Return hmac.ComputeHash(payload).Take(SignatureLength).ToArray()
            End Using
        End Function

        Friend Function Encode(payload As Byte(), secret As String) As String
            Dim data As Byte() = payload.Concat(Sign(payload, secret)).ToArray()
            Dim key As New StringBuilder()
            For symbol As Integer = 0 To 19
                Dim value As Integer = 0
                For bit As Integer = symbol * 5 To symbol * 5 + 4
                    value <<= 1
                    If bit < data.Length * 8 AndAlso (data(bit \ 8) And (&H80 >> (bit Mod 8))) <> 0 Then value = value Or 1
                Next
                If symbol > 0 AndAlso symbol Mod 5 = 0 Then key.Append("-"c)
                key.Append(Symbols(value))
            Next
            Return key.ToString()
        End Function

        ''' <summary>
        ''' The payload of a well-formed key signed with this secret, else Nothing.
        ''' </summary>
        Friend Function Decode(key As String, secret As String) As Byte()
            If key Is Nothing OrElse Not key.ToUpperInvariant() Like "?????-?????-?????-?????" Then Return Nothing
            Dim data(PayloadLength + SignatureLength - 1) As Byte
            Dim bitIndex As Integer = 0
            For Each c As Char In key.ToUpperInvariant().Replace("-", "")
                Dim value As Integer = Symbols.IndexOf(c)
                If value < 0 Then Return Nothing
                For bit As Integer = 4 To 0 Step -1
                    If (value >> bit And 1) = 1 Then
                        If bitIndex >= data.Length * 8 Then Return Nothing
                        data(bitIndex \ 8) = data(bitIndex \ 8) Or CByte(&H80 >> (bitIndex Mod 8))
                    End If
                    bitIndex += 1
                Next
            Next
            Dim payload As Byte() = data.Take(PayloadLength).ToArray()
            If Not Sign(payload, secret).SequenceEqual(data.Skip(PayloadLength)) Then Return Nothing
            Return payload
        End Function
    End Module

End Namespace
