Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Encrypts and decrypts strings with DES using a fixed key and IV, and builds tokens that carry
''' their creation time so lifedecode can reject old ones.
''' </summary>
Module codedecode
    Const privKey As String = "PLACEHOLDER-DES-KEY-00000"
    Const privInitVector As String = "PLACEHOLDER-DES-IV-000000" '25 Zeichen

    ''' <summary>
    ''' Prefixes the encrypted text with the encrypted seconds since midnight of suppliedDate, or of
    ''' now if it is not a date; a value of up to five digits fills one 8-byte DES block, which
    ''' Base64 writes as 12 characters.
    ''' </summary>
    Friend Function lifeencode(ByVal inpstr As String, Optional suppliedDate As Object = Nothing) As String
        Dim d As DateTime
        If IsDate(suppliedDate) Then d = suppliedDate Else d = Now
        lifeencode = Encrypt(CLng(d.Hour * 60 * 60 + d.Minute * 60 + d.Second).ToString) + Encrypt(inpstr)
    End Function

    Friend Function lifedecode(ByVal inpstr As String, ByVal dauer As Integer) As String
        ' The first 12 characters hold the creation time and the rest the payload. A token made at
        ' 86340 and checked at 60 is 120 seconds old, so with dauer 2 it still decodes; an older
        ' one returns "".
        Dim val As String = Decrypt(Left(inpstr, 12))
        Dim d As DateTime = Now
        Dim x As Long = CLng(val)
        Dim timecheck As Long = d.Hour * 60 * 60 + d.Minute * 60 + d.Second
        ' Seconds since the token was made, counted on across midnight.
        If (timecheck - x + 86400) Mod 86400 > (60 * dauer) Then
            Return ""
        Else
            Return Decrypt(Mid(inpstr, 13))
        End If
    End Function

    ''' <summary>
    ''' Uses the first 8 characters of the key as the DES key, encrypts the UTF-8 bytes and returns
    ''' Base64.
    ''' </summary>
    Friend Function Encrypt(ByVal strText As String) As String
        Dim byKey() As Byte = System.Text.Encoding.UTF8.GetBytes(Left(privKey, 8))
        Dim IV() As Byte = System.Text.Encoding.UTF8.GetBytes(privInitVector)
        Dim ms As New MemoryStream
        Dim cs As CryptoStream
        Dim des As New DESCryptoServiceProvider()
        Dim inputByteArray() As Byte
        inputByteArray = Encoding.UTF8.GetBytes(strText)
        cs = New CryptoStream(ms, des.CreateEncryptor(byKey, IV), CryptoStreamMode.Write)
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        cs.FlushFinalBlock()
        Dim ret As String = Convert.ToBase64String(ms.ToArray)
        Return ret
    End Function

    ''' <summary>
    ''' Reverses Encrypt: Base64 decode, DES decrypt with the same key and IV, then UTF-8 decode;
    ''' input that is not valid Base64 or ciphertext throws.
    ''' </summary>
    Friend Function Decrypt(ByVal strText As String) As String
        Dim byKey() As Byte = System.Text.Encoding.UTF8.GetBytes(Left(privKey, 8))
        Dim IV() As Byte = System.Text.Encoding.UTF8.GetBytes(privInitVector)
        Dim ms As New MemoryStream
        Dim cs As CryptoStream
        Dim des As New DESCryptoServiceProvider()
        Dim inputByteArray(strText.Length) As Byte
        Dim utf8encoding As Encoding = System.Text.Encoding.UTF8
        inputByteArray = Convert.FromBase64String(strText)
        cs = New CryptoStream(ms, des.CreateDecryptor(byKey, IV), CryptoStreamMode.Write)
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        cs.FlushFinalBlock()
        Decrypt = utf8encoding.GetString(ms.ToArray)
    End Function
End Module
