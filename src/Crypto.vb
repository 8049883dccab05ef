Module Crypto

    ''' <summary>
    ''' Triple DES keyed from the product's own phrase. It serves the licence file and the
    ''' scanner's licence parameter, both held as hex text of the cipher bytes.
    ''' </summary>
    Private Function Cipher() As Security.Cryptography.TripleDES
        Dim des As Security.Cryptography.TripleDES = Security.Cryptography.TripleDES.Create()
        Dim hash As Byte() = Security.Cryptography.SHA256.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes("BRAVONIA VALVONIA-JALVIRO"))
        des.Key = hash.Take(24).ToArray
        des.IV = hash.Skip(24).Take(8).ToArray
        Return des
    End Function

    ''' <summary>
    ''' Each character as two hex digits, e.g. "A1" gives "4131".
    ''' </summary>
    Public Function ToHex(ByVal Text As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In Text
            sb.Append(AscW(c).ToString("X2"))
        Next
        Return sb.ToString
    End Function

    Public Function encrypt(ByVal PlainText As String) As String
        Dim b As Byte() = System.Text.Encoding.UTF8.GetBytes(PlainText)
        Return BitConverter.ToString(Cipher.CreateEncryptor.TransformFinalBlock(b, 0, b.Length)).Replace("-", "")
    End Function

    ''' <summary>
    ''' Decrypts hex text made by encrypt. Bad hex or cipher text throws.
    ''' </summary>
    Public Function decrypt(ByVal HexText As String) As String
        Dim b(HexText.Length \ 2 - 1) As Byte
        For i As Integer = 0 To b.Length - 1
            b(i) = Convert.ToByte(HexText.Substring(i * 2, 2), 16)
        Next
        Return System.Text.Encoding.UTF8.GetString(Cipher.CreateDecryptor.TransformFinalBlock(b, 0, b.Length))
    End Function

End Module
