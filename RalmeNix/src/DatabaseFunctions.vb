' Builds, tests and takes apart connection strings for a Visual FoxPro OleDb provider and for SQL
' Server, and decodes stored passwords. The Get functions all use GetConnectionStringElement,
' which finds a key=value pair by plain text search, and ConfigViewControl uses them to fill its
' tree. Decrypt picks one of two decoders by version. Both decoders chain each character to the
' one before it. The newer one takes its starting key from a CRC-16 of a fixed string and relies
' on VFPMod for a non-negative remainder.
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Xml.Serialization

Public Class DatabaseFunctions

    ''' <summary>
    ''' FileName goes straight into Data Source, so GetServer on the result returns the file path.
    ''' User and password are left empty.
    ''' </summary>
    Public Shared Function CreateFoxProDBConnection(ByVal FileName As String) As String
        Return "Provider=VFPOLEDB.1;Data Source=" & FileName & ";Mode=Share Deny None;User ID=;Password=;Exclusive=No;BackgroundFetch=No;Collate=Machine;"
    End Function
    ''' <summary>
    ''' Opens and closes a connection only to prove it works. An open failure goes back to the
    ''' caller, and Finally closes the connection if one was created.
    ''' </summary>
    Public Shared Sub TestFoxProDBConnection(ByVal ConnectionString As String)
        Dim Connection As OleDbConnection
        Try
            Connection = New OleDbConnection(ConnectionString)
            Connection.Open()
        Catch ex As Exception
            Throw ex
        Finally
            If Not Connection Is Nothing Then
                Connection.Close()
                Connection = Nothing
            End If
        End Try
    End Sub

    Public Shared Function CreateSQLDBConnection(ByVal Server As String, ByVal Database As String, ByVal UserName As String, ByVal Password As String) As String
        ' The keys used here are the ones GetServer, GetDatabase, GetUserName and GetPassword
        ' search for. Timeout=5 limits the SqlClient connect attempt to five seconds.
        Return "Data Source=" & Server & ";Initial Catalog=" & Database & ";User ID=" & UserName & ";Password=" & Password & ";Timeout=5;"
    End Function
    Public Shared Sub TestSQLDBConnection(ByVal ConnectionString As String)
        Dim Connection As SqlClient.SqlConnection
        Try
            Connection = New SqlClient.SqlConnection(ConnectionString)
            Connection.Open()
        Catch ex As Exception
            Throw ex
        Finally
            If Not Connection Is Nothing Then
                Connection.Close()
                Connection = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Finds the first occurrence of Name= and returns the text up to the next semicolon. For "Data
    ''' Source=SRV1;Initial Catalog=DB;" and Name "Data Source", Index is 0 and Temp is 12. The next
    ''' semicolon is at 16, so the result is SRV1. The search is case-sensitive and also matches
    ''' Name inside a longer key. It returns Nothing when the key is absent, when nothing follows
    ''' the equals sign, or when no semicolon follows the value.
    ''' </summary>
    Private Shared Function GetConnectionStringElement(ByVal Name As String, ByVal ConnectionString As String) As String
        Dim Index As Integer
        Dim Temp As Integer
        Dim Result As String
        Index = ConnectionString.IndexOf(Name & "=")
        If Index > -1 Then
            Temp = Index + Name.Length + 1
            If ConnectionString.Length > Temp Then
                Index = ConnectionString.IndexOf(";", Temp)
                If Index > -1 Then
                    Result = ConnectionString.Substring(Temp, Index - Temp)
                End If
            End If
        End If
        Return Result
    End Function
    Public Shared Function GetServer(ByVal ConnectionString As String) As String
        Return GetConnectionStringElement("Data Source", ConnectionString)
    End Function
    Public Shared Function GetDatabase(ByVal ConnectionString As String) As String
        Return GetConnectionStringElement("Initial Catalog", ConnectionString)
    End Function
    Public Shared Function GetUserName(ByVal ConnectionString As String) As String
        Return GetConnectionStringElement("User ID", ConnectionString)
    End Function
    Public Shared Function GetPassword(ByVal ConnectionString As String) As String
        Return GetConnectionStringElement("Password", ConnectionString)
    End Function

    ''' <summary>
    ''' Returns the connection already open, and the caller owns it and must close it. Failures are
    ''' wrapped in an ApplicationException.
    ''' </summary>
    Public Shared Function GetUtilDBConnection(ByVal ConnectionString As String) As OleDbConnection
        Dim Connection As OleDbConnection
        Try
            Connection = New OleDbConnection(ConnectionString)
            Connection.Open()
            Return Connection
        Catch ex As Exception
            Throw New ApplicationException("Failure getting Util Database Connection", ex)
        End Try
    End Function

    ''' <summary>
    ''' Versions below 750.3 use the older decoder, and 750.3 and above use the newer one.
    ''' </summary>
    Public Shared Function Decrypt(ByVal value As String, ByVal version As Decimal) As String
        If version < 750.3 Then
            Return DecryptPre750SP3(value)
        Else
            Return DecryptPost750SP3(value)
        End If
    End Function
    Private Shared Function DecryptPre750SP3(ByVal Value As String) As String
        Dim LocalKey As String
        Dim Clear_PW As String
        Dim OldChar As String
        Dim Decrypt_Char As Integer
        Dim Keyindex As Long
        Dim amtShiftPos As Integer
        Dim tempanswer As String
        Dim OldAsc As Long
        Dim ch As String
        LocalKey = "61380"
        Clear_PW = ""
        Try
            Value = Trim(Value)
            tempanswer = ""
            OldAsc = 0
            ' A trimmed empty value runs the loop zero times, so the result is an empty string.
            If Value = "" Then
                Clear_PW = ""
            End If

            ' The starting key is LocalKey converted to a number, reduced mod 224 and raised by
            ' 31. After each decoded character the key becomes that character's encoded code, so
            ' each character depends on the one before it.
            Keyindex = Int(31 + (LocalKey Mod 224))
            For amtShiftPos = 1 To Len(Value)
                OldChar = Mid(Value, amtShiftPos, 1)
                ' Line feeds and carriage returns are copied through unchanged and do not move the
                ' key.
                If Asc(OldChar) = 10 Then
                    tempanswer = tempanswer & Chr(10)
                ElseIf Asc(OldChar) = 13 Then
                    tempanswer = tempanswer & Chr(13)
                Else
                    Decrypt_Char = Asc(OldChar) - Keyindex - 31
                    ' Both branches map the shifted code into a band 224 wide. A non-negative
                    ' difference lands in 30 to 253, and a negative one counts down from 254 to
                    ' 31.
                    If Decrypt_Char < 0 Then
                        ch = Chr(255 - ((0 - Decrypt_Char) Mod 224) - 1)
                    Else
                        ch = Chr(31 + (Decrypt_Char Mod 224) - 1)
                    End If
                    tempanswer = tempanswer & ch
                    Keyindex = Asc(OldChar)
                End If
            Next
            Clear_PW = tempanswer

        Catch ex As Exception
            Throw New ApplicationException("Error decrypting.", ex)
        End Try
        Return Clear_PW
    End Function
    Private Shared Function DecryptPost750SP3(ByVal str As String) As String
        Dim decstr As String = ""
        Dim tmpint As Integer
        Dim keystr As String = "$@!#~"
        If str.Length = 0 Then Return String.Empty

        ' The encoded text is reversed first, so decoding runs from the last stored character to
        ' the first.
        str = New String(StrReverse(str).ToCharArray)
        ' The CRC of keystr is reduced mod 224 and raised by 31, so the starting key lies between
        ' 31 and 254.
        Dim keyidx As Integer = 31 + (CRCCCITT(keystr) Mod 224)
        Dim i As Integer
        For i = 0 To str.Length - 1
            tmpint = Asc(str.Chars(i))
            If tmpint = 10 Then
                decstr += Convert.ToChar(10)
            ElseIf tmpint = 13 Then
                decstr += Convert.ToChar(13)
            Else
                ' VFPMod keeps the remainder non-negative, so each output code lies between 30 and
                ' 253. The key then moves to the current encoded code.
                decstr += Convert.ToChar(31 + (VFPMod(tmpint - keyidx - 31, 224)) - 1)
                keyidx = tmpint
            End If
        Next
        Return decstr
    End Function
    ''' <summary>
    ''' CRC-16 with polynomial &amp;H1021 and start value &amp;HFFFF, fed one byte per character
    ''' with the high bit first. Each character code is stored in a Byte, so it must be below 256.
    ''' The final mask is needed because GetByteCheckSum's plain shift can carry bits above bit 15.
    ''' </summary>
    Private Shared Function CRCCCITT(ByVal value As String) As Integer
        Dim tmpNum As Byte
        Dim CRC As Integer = &HFFFF
        Dim i As Integer
        For i = 0 To value.Length - 1
            tmpNum = Asc(value.Substring(i, 1))
            CRC = GetByteCheckSum(tmpNum, CRC)
        Next
        Return CRC And &HFFFF
    End Function
    Private Shared Function GetByteCheckSum(ByVal value As Integer, ByVal CRC As Integer) As Integer
        ' Shifting the byte up by 8 lines its top bit up with bit 15 of the CRC. Each of the 8
        ' rounds tests those two bits together and then shifts both left.
        value = value << 8
        Dim i As Integer
        For i = 0 To 7
            ' When the tested bits differ, the shifted CRC is masked to 16 bits and XORed with
            ' &H1021. Otherwise it is only shifted, and the higher bits are left for the caller to
            ' mask.
            If ((CRC Xor value) And &H8000) Then
                CRC = (((CRC << 1) And &HFFFF) Xor &H1021)
            Else
                CRC = CRC << 1
            End If
            value = value << 1

        Next
        Return CRC
    End Function
    ''' <summary>
    ''' Unlike VB Mod, this never returns a negative remainder for a negative numerator and positive
    ''' denominator. For -5 and 224, Floor(-5/224) is -1, so the result is -5 + 224 = 219, where -5
    ''' Mod 224 would give -5.
    ''' </summary>
    Private Shared Function VFPMod(ByVal numerator As Integer, ByVal denominator As Integer) As Integer
        If numerator < 0 Then
            Return numerator - denominator * Math.Floor(numerator / denominator)
        Else
            Return numerator Mod denominator
        End If
    End Function

End Class
