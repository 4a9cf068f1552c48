Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

''' <summary>
''' Provides two separate schemes. Encode and Decode encrypt whole files with RC2, using a key and
''' IV fixed in the constructor. EncryptString and DecryptString are shared and turn a string into
''' Base64 DES ciphertext using a caller-supplied key string. Files written by Encode can be read
''' back only with Decode on an instance built the same way.
''' </summary>
Public Class clsEncryption

    ''' <summary>
    ''' The constructor sets these from fixed ASCII strings, so every instance holds the same key
    ''' and IV. A file encoded by one instance can be decoded by another.
    ''' </summary>
    Private key() As Byte
    Private iv() As Byte

    Public Sub Encode(ByVal strInFilePath As String, ByVal strEncFilePath As String)
        EncryptByRC2(strInFilePath, strEncFilePath, key, iv)
    End Sub

    Public Sub Decode(ByVal strInFilePath As String, ByVal strDecFilePath As String)
        DecryptByRC2(strInFilePath, strDecFilePath, key, iv)
    End Sub

    Public Sub New()
        key = System.Text.Encoding.ASCII.GetBytes("longlongpassword")
        iv = System.Text.Encoding.ASCII.GetBytes("password")
    End Sub
    ''' <summary>
    ''' ファイルを暗号化する
    ''' </summary>
    ''' <param name="inputFileName">暗号化するファイル</param>
    ''' <param name="encryptedFileName">暗号化したファイルの出力先</param>
    ''' <param name="encryptionKey">暗号化キー</param>
    ''' <param name="iv">初期化ベクタ</param>
    Public Sub EncryptByRC2(inputFileName As String, encryptedFileName As String, encryptionKey As [Byte](), iv As [Byte]())

        ' The input file must already exist. The output file is created or overwritten.
        Using inFile As New FileStream(inputFileName, FileMode.Open, FileAccess.Read)
            Using outStream As New FileStream(encryptedFileName, FileMode.Create, FileAccess.Write)

                ' RC2オブジェクトを生成
                Dim rc2 As New RC2CryptoServiceProvider()
                rc2.Key = encryptionKey
                rc2.IV = iv
                ' CryptoStream変換オブジェクトと出力ストリームオブジェクトの生成
                Dim transform As ICryptoTransform = rc2.CreateEncryptor()
                Dim crStream As New CryptoStream(outStream, transform, CryptoStreamMode.Write)
                ' RC2を使用して暗号化
                Dim intLength As Integer = CInt(inFile.Length)
                Dim bytBuffer(intLength) As Byte
                inFile.Read(bytBuffer, 0, intLength)
                ' The encrypted output is padded to whole 8-byte RC2 blocks. For example, a
                ' 20-byte file becomes 24 bytes.
                crStream.Write(bytBuffer, 0, intLength)
                ' Streamオブジェクトを閉じて、内部処理を終了させる。
                crStream.Close()
                inFile.Close()
                outStream.Close()
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' 暗号化されたファイルを復号化する
    ''' </summary>
    ''' <param name="inputFileName">暗号化されたファイル</param>
    ''' <param name="decryptedFileName">復号化したファイルの出力先</param>
    ''' <param name="decryptionKey">復号化キー</param>
    ''' <param name="iv">初期化ベクタ</param>
    Public Sub DecryptByRC2(inputFileName As String, decryptedFileName As String, decryptionKey As [Byte](), iv As [Byte]())
        Using inFile As New FileStream(inputFileName, FileMode.Open, FileAccess.Read)
            Using decFile As New FileStream(decryptedFileName, FileMode.Create, FileAccess.Write)

                Dim rc2 As New RC2CryptoServiceProvider()
                rc2.Key = decryptionKey
                rc2.IV = iv
                Dim transform As ICryptoTransform = rc2.CreateDecryptor()
                ' Reading through the decryptor removes the block padding, so the output has the
                ' original length.
                Dim crStream As New CryptoStream(inFile, transform, CryptoStreamMode.Read)

                ' The decrypted bytes are written as they are, so any file comes back byte for byte.
                crStream.CopyTo(decFile)

                crStream.Close()
                decFile.Close()
            End Using
        End Using

    End Sub


    ''' <summary>
    ''' 文字列を暗号化する
    ''' </summary>
    ''' <param name="str">暗号化する文字列</param>
    ''' <param name="key">暗号化キーとなる文字列</param>
    ''' <returns>Base64で表現された暗号文</returns>
    Public Shared Function EncryptString(str As String, key As String) As String
        '文字列をバイト型配列に変換
        Dim bytStr As Byte() = System.Text.Encoding.UTF8.GetBytes(str)

        'DES暗号サービスプロバイダを生成
        Dim des As New DESCryptoServiceProvider()

        '鍵を設定
        Dim bytKey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)
        ' Both the key and the IV come from the same key bytes, resized to the DES sizes.
        ' DecryptString must derive them the same way, so both calls need the same key string.
        des.Key = ResizeBytesArray(bytKey, des.Key.Length)
        des.IV = ResizeBytesArray(bytKey, des.IV.Length)

        '暗号化する
        Dim ms As New System.IO.MemoryStream()
        Dim transform As ICryptoTransform = des.CreateEncryptor()
        Dim crStream As New CryptoStream(ms, transform, CryptoStreamMode.Write)
        crStream.Write(bytStr, 0, bytStr.Length)
        ' FlushFinalBlock writes the padded last block into ms before ToArray reads it. Without
        ' it, the final bytes would be missing from the result.
        crStream.FlushFinalBlock()
        Dim bytEncStr As Byte() = ms.ToArray()
        crStream.Close()
        ms.Close()

        '暗号化された文字列をBase64で表現する
        Return Convert.ToBase64String(bytEncStr)
    End Function

    ''' <summary>
    ''' 暗号化された文字列を復号化する
    ''' </summary>
    ''' <param name="str">Base64で表現された暗号文</param>
    ''' <param name="key">復号化キーとなる文字列</param>
    ''' <returns>復号化された文字列</returns>
    Public Shared Function DecryptString(str As String, key As String) As String
        'DES暗号サービスプロバイダを生成
        Dim des As New DESCryptoServiceProvider()

        '鍵を設定
        Dim bytKey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)
        des.Key = ResizeBytesArray(bytKey, des.Key.Length)
        des.IV = ResizeBytesArray(bytKey, des.IV.Length)

        'Base64で表現された暗号文をバイト型配列に変換する
        Dim bytStr As Byte() = Convert.FromBase64String(str)

        '復号化する
        Dim ms As New System.IO.MemoryStream(bytStr)
        Dim transform As ICryptoTransform = des.CreateDecryptor()
        Dim crStream As New CryptoStream(ms, transform, CryptoStreamMode.Read)
        ' Reads the plaintext as UTF-8, matching the encoding EncryptString used.
        Dim sr As New System.IO.StreamReader(crStream, System.Text.Encoding.UTF8)
        Dim result As String = sr.ReadToEnd()
        sr.Close()
        crStream.Close()
        ms.Close()

        Return result
    End Function

    ''' <summary>
    ''' 配列の大きさを変更する
    ''' </summary>
    ''' <param name="bytes">もとの配列</param>
    ''' <param name="newSize">新しい配列の大きさ</param>
    ''' <returns>変更された配列</returns>
    Private Shared Function ResizeBytesArray(bytes As Byte(), newSize As Integer) As Byte()
        ' Short input is copied to the front of the array, and the remaining bytes stay zero.
        ' Longer input is folded in by XOR. Example: 10 bytes into 8 gives positions 0 to 7 from
        ' bytes 0 to 7, then pos wraps, so newBytes(0) = b0 Xor b8 and newBytes(1) = b1 Xor b9.
        Dim newBytes As Byte() = New Byte(newSize - 1) {}
        If bytes.Length <= newSize Then
            For i As Integer = 0 To bytes.Length - 1
                newBytes(i) = bytes(i)
            Next
        Else
            Dim pos As Integer = 0
            For i As Integer = 0 To bytes.Length - 1
                newBytes(pos) = CByte(newBytes(pos) Xor bytes(i))
                pos += 1
                If pos >= newBytes.Length Then
                    pos = 0
                End If
            Next
        End If
        Return newBytes
    End Function
End Class
