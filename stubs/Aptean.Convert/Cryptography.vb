' Stand-in for the maker's Aptean.Convert library, which can't be had here. Its cipher is this
' stand-in's own: each printable character (space to "~") is shifted within that range by a value
' taken from the key stream's bytes, the salt and the position, so the output stays printable.
' Encrypt shifts forward and Decrypt back, so Decrypt gives Encrypt's input back. Other characters
' pass unchanged.
Imports System.IO
Imports System.Text

Namespace Aptean.Convert

    Public Class Cryptography

        Public Shared Function Encrypt(ByVal Value As String, ByVal Key As MemoryStream, ByVal Salt As String) As String
            Return Shift(Value, Key, Salt, 1)
        End Function

        Public Shared Function Decrypt(ByVal Value As String, ByVal Key As MemoryStream, ByVal Salt As String) As String
            Return Shift(Value, Key, Salt, -1)
        End Function

        Private Shared Function Shift(ByVal Value As String, ByVal Key As MemoryStream, ByVal Salt As String, ByVal Direction As Integer) As String
            Dim Seed As Integer = 0
            For Each KeyByte As Byte In Key.ToArray()
                Seed += KeyByte
            Next
            Salt = Salt & ""
            Dim Result As New StringBuilder()
            For Position As Integer = 0 To Value.Length - 1
                Dim Code As Integer = AscW(Value(Position))
                If Code >= 32 AndAlso Code <= 126 Then
                    Dim Offset As Integer = Seed + 7 * Position
                    If Salt.Length > 0 Then Offset += AscW(Salt(Position Mod Salt.Length))
                    Result.Append(ChrW(32 + (((Code - 32 + Direction * Offset) Mod 95) + 95) Mod 95))
                Else
                    Result.Append(Value(Position))
                End If
            Next
            Return Result.ToString()
        End Function

    End Class

End Namespace
