Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts strings with TripleDES using a key and IV fixed in the class. Text goes from UTF-8
''' bytes to ciphertext to Base64, and decryption reverses those steps, so output of
''' TripleEncryptString decrypts back to the original text with TripleDecryptString.
''' </summary>
Public Class Encryption
    ''' <summary>
    ''' Both directions use the same shared key and IV bytes. Decryption fits them to the provider's
    ''' sizes, while encryption assigns them unchanged.
    ''' </summary>
    Private Shared bytes_key As Byte() = Encoding.UTF8.GetBytes("PLACEHOLDER-KEY-24-BYTES")
    Private Shared bytes_iv As Byte() = Encoding.UTF8.GetBytes("IV-8BYTE")
    '3DES暗号化
    Public Shared Function TripleEncryptString(ByVal str As String) As String
        '文字列をバイト型配列に変換する
        Dim strBytes As Byte() = Encoding.UTF8.GetBytes(str)

        'DESCryptoServiceProviderオブジェクトの作成
        Dim des As New TripleDESCryptoServiceProvider()
        '共有鍵と初期化ベクタを設定
        des.Key = bytes_key
        des.IV = bytes_iv

        '暗号化する
        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
        Dim encStream As New CryptoStream(ms, des.CreateEncryptor(), _
            CryptoStreamMode.Write)
        encStream.Write(strBytes, 0, strBytes.Length)
        ' FlushFinalBlock writes the padded last block. Reading ms before this call would return
        ' truncated ciphertext.
        encStream.FlushFinalBlock()
        Dim encryptData As Byte() = ms.ToArray()
        encStream.Close()
        ms.Close()

        'Base64で文字列に変換する
        Return System.Convert.ToBase64String(encryptData)
    End Function
    ''' <summary>
    ''' 3DES復号化
    ''' </summary>
    ''' <param name="str">暗号文字列</param>
    ''' <returns>復号された文字列</returns>
    Public Shared Function TripleDecryptString(ByVal str As String) As String
        Try
            'DESCryptoServiceProviderオブジェクトの作成
            Dim des As TripleDESCryptoServiceProvider = New _
            TripleDESCryptoServiceProvider()
            '共有鍵と初期化ベクタを設定
            des.Key = ResizeBytesArray(bytes_key, des.Key.Length)
            ' ResizeBytesArray fits the stored arrays to the provider's own key and IV lengths, so
            ' the sizes always match what TripleDES accepts.
            des.IV = ResizeBytesArray(bytes_iv, des.IV.Length)

            'Base64で文字列をバイト型配列に変換する
            Dim encryptData As Byte() = System.Convert.FromBase64String(str)

            '復号化する
            Dim ms As MemoryStream = New MemoryStream(encryptData)
            Dim decStream As CryptoStream = New CryptoStream(ms, _
            des.CreateDecryptor(), CryptoStreamMode.Read)
            Dim sr As StreamReader = New StreamReader(decStream, _
            System.Text.Encoding.UTF8)
            ' ReadToEnd pulls the bytes through the decryptor and decodes them as UTF-8, the same
            ' encoding used when encrypting.
            Dim result As String = sr.ReadToEnd

            If sr IsNot Nothing Then
                sr.Close()
            End If
            If decStream IsNot Nothing Then
                decStream.Close()
            End If
            If ms IsNot Nothing Then
                ms.Close()
            End If

            '復号された文字列を返す
            Return result
        Catch ex As System.Exception
            ' Any failure, such as bad Base64 or bad padding, yields Nothing instead of an
            ' exception, so callers must check for Nothing.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' 3DSES暗号のためのBytes配列長の条件設定
    ''' </summary>
    ''' <param name="bytes">初期のBytes</param>
    ''' <param name="newSize">最終的なBytes長</param>
    ''' <returns>configされたBytes</returns>
    Private Shared Function ResizeBytesArray(ByVal bytes As Byte(), ByVal newSize As Integer) As Byte()

        ' The new array starts all zero, so a shorter input is padded with trailing zeros.
        Dim newBytesArray As Byte() = New Byte(newSize - 1) {}
        If bytes.Length <= newSize Then
            For i As Integer = 0 To bytes.Length - 1
                newBytesArray(i) = bytes(i)
            Next

        Else
            Dim pos As Integer = 0

            For i As Integer = 0 To bytes.Length - 1
                ' A longer input is folded: each byte past the end wraps round and is XORed into
                ' the slot it lands on. For example, 10 bytes into 8 gives slot 0 = byte 0 XOR
                ' byte 8 and slot 1 = byte 1 XOR byte 9, while slots 2 to 7 are plain copies.
                newBytesArray(pos) = newBytesArray(pos) Xor bytes(i)

                pos += 1
                If pos >= newBytesArray.Length Then
                    pos = 0
                End If
            Next
        End If

        Return newBytesArray
    End Function
End Class
