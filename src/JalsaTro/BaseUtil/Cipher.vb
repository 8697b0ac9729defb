Option Strict On

Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Namespace BaseUtil
Public Class Cipher

    ''' <summary>
    ''' Encrypts the UTF-8 bytes of strSource with DES, using the provider's default CBC mode and
    ''' PKCS7 padding, and returns the ciphertext as Base64. DecryptString can reverse it only with
    ''' the same strKey, because both methods derive the key and IV the same way.
    ''' </summary>
    Public Shared Function EncryptString(ByVal strSource As String, ByVal strKey As String) As String
        Dim strReturn As String
        Dim _bytSource() As Byte
        Dim _binKey() As Byte
        Dim objDESCryptoService As DESCryptoServiceProvider
        Dim objMemoryStream As MemoryStream
        Dim objICryptoTransform As ICryptoTransform
        Dim objCryptoStream As CryptoStream
        Dim _bytDestination() As Byte

        Try
            ' 変数の初期化
            strReturn = ""

            ' 帯域のソースバイナリ取得(Encodingを修正)
            _bytSource = Encoding.UTF8.GetBytes(strSource)

            ' 暗号化オブジェクトの作成
            objDESCryptoService = New DESCryptoServiceProvider

            ' 暗号化キーを取得
            _binKey = Encoding.UTF8.GetBytes(strKey)
            ' キーとIVを設定
            objDESCryptoService.Key = resizeBytesArray(_binKey, objDESCryptoService.Key.Length)
            ' The key and the IV both come from the same key bytes, resized to the provider's
            ' lengths (8 bytes each for DES). A given strKey therefore always yields the same IV,
            ' so equal inputs under one key give equal Base64 output.
            objDESCryptoService.IV = resizeBytesArray(_binKey, objDESCryptoService.IV.Length)

            ' 暗号化
            objMemoryStream = New MemoryStream()

            objICryptoTransform = objDESCryptoService.CreateEncryptor()
            objCryptoStream = New CryptoStream(objMemoryStream, objICryptoTransform, CryptoStreamMode.Write)
            objCryptoStream.Write(_bytSource, 0, _bytSource.Length)
            ' FlushFinalBlock writes the padded last block. Calling ToArray before it would leave
            ' out the final block of ciphertext.
            objCryptoStream.FlushFinalBlock()
            _bytDestination = objMemoryStream.ToArray()

            ' 後処理
            objCryptoStream.Close()
            objMemoryStream.Close()

            strReturn = Convert.ToBase64String(_bytDestination)

            Return strReturn

        Catch ex As Exception
            ' Any exception returns the input unchanged. This includes a Nothing source or key,
            ' which makes GetBytes throw.
            Return strSource
        End Try

    End Function


    ''' <summary>
    ''' Reverses EncryptString: it decodes Base64, decrypts with DES, and decodes the plaintext as
    ''' UTF-8.
    ''' </summary>
    Public Shared Function DecryptString(ByVal strSource As String, ByVal strKey As String) As String
        Dim objDESCryptoService As DESCryptoServiceProvider
        Dim objMemoryStream As MemoryStream
        Dim objICryptoTransform As ICryptoTransform
        Dim objCryptoStream As CryptoStream
        Dim objStreamReader As StreamReader
        Dim _bytSource() As Byte
        Dim _binKey() As Byte
        Dim strReturn As String

        Try
            ' 暗号化サービスプロバイダの設定
            objDESCryptoService = New DESCryptoServiceProvider

            ' キーを生成
            _binKey = Encoding.UTF8.GetBytes(strKey)

            objDESCryptoService.Key = resizeBytesArray(_binKey, objDESCryptoService.Key.Length)
            ' This must derive the key and IV exactly as EncryptString does, or the padding check
            ' fails on the last block.
            objDESCryptoService.IV = resizeBytesArray(_binKey, objDESCryptoService.IV.Length)

            ' 復号化
            _bytSource = Convert.FromBase64String(strSource)

            objMemoryStream = New MemoryStream(_bytSource)
            objICryptoTransform = objDESCryptoService.CreateDecryptor()
            objCryptoStream = New CryptoStream(objMemoryStream, objICryptoTransform, CryptoStreamMode.Read)
            objStreamReader = New StreamReader(objCryptoStream, Encoding.UTF8)
            ' A wrong key usually surfaces as a CryptographicException on padding while reading.
            ' It is caught below and the input is returned as given.
            strReturn = objStreamReader.ReadToEnd()

            objStreamReader.Close()
            objCryptoStream.Close()
            objMemoryStream.Close()

            Return strReturn

        Catch ex As Exception
            Return strSource
        End Try
    End Function

    ''' <summary>
    ''' Fits key bytes to newSize. A shorter array is copied and zero-filled at the end. A longer
    ''' one is folded by XOR-ing each overflow byte into the position it wraps around to.
    ''' </summary>
    Private Shared Function resizeBytesArray(ByVal bytes() As Byte, ByVal newSize As Integer) As Byte()
        Dim newBytes(newSize - 1) As Byte

        If bytes.Length <= newSize Then
            ' 与えられたバイト配列の方が小さい場合
            ' 与えられたバイト配列の要素をコピーし、後ろは0で埋める
            For i As Integer = 0 To bytes.Length - 1
                newBytes(i) = bytes(i)
            Next i
        Else
            ' 与えられたバイト配列の方が大きい場合
            ' あふれた部分は排他的論理和を取る
            Dim counter As Integer = 0
            For i As Integer = 0 To bytes.Length - 1
                ' Worked example: for 10 input bytes and newSize 8, bytes 0-7 fill slots 0-7, then
                ' counter wraps to 0, so byte 8 is XOR-ed into slot 0 and byte 9 into slot 1.
                newBytes(counter) = CByte(newBytes(counter) Xor bytes(i))
                counter += 1
                If counter >= newBytes.Length Then
                    counter = 0
                End If
            Next i

        End If

        resizeBytesArray = newBytes
    End Function

End Class
End Namespace
