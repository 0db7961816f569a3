Imports System.IO
Imports ComponentFactory.Krypton.Toolkit
Imports System.Security.Cryptography

Partial Public Class FormMain
    Inherits KryptonForm

    ''' <summary>
    ''' Parameterless delegate types, so a method with no arguments and no result can be passed or
    ''' invoked through them.
    ''' </summary>
    Public Delegate Sub GetEpgDelegate()

    Public Delegate Sub GetRecFinishDelegate()

    Public Delegate Sub ActEpgFinishDelegate()

    Public Delegate Sub ActRecFinishDelegate()

    Public Delegate Sub DownFinishDelegate()

#Region "AES暗号化･復号化"

    ''' <summary>
    ''' AES暗号化
    ''' </summary>
    ''' <param name="str">暗号化する文字列</param>
    ''' <param name="key">共有鍵</param>
    ''' <returns>暗号化された文字列</returns>
    ''' <remarks>キーは半角英数32文字</remarks>
    Function EncryptString(ByVal str As String, ByVal key As String) As String

        ' Stays empty if any step throws, so after the error box the caller gets "" instead of an
        ' exception.
        Dim crypted As String = ""
        Try
            Dim bufStr As Byte() = System.Text.Encoding.UTF8.GetBytes(str)

            '暗号化オブジェクト作成
            Dim csp As New AesCryptoServiceProvider()
            '共有鍵をバイト配列にする
            Dim bufKey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)
            'AES共有鍵をセットする
            csp.Key = ResizeBytesArray(bufKey, csp.Key.Length)
            '初期化ベクトルにも共有鍵セット
            csp.IV = ResizeBytesArray(bufKey, csp.IV.Length)

            '暗号化オブジェクト作成
            Dim ms As New System.IO.MemoryStream
            Dim enc As ICryptoTransform = csp.CreateEncryptor

            '暗号化ストリーム作成
            Dim cs As New CryptoStream(ms, enc, CryptoStreamMode.Write)

            '暗号化する文字列をバイト配列にする
            cs.Write(bufStr, 0, bufStr.Length)
            ' Writes the last padded block; without it the stream lacks the final block and the
            ' result cannot be decrypted.
            cs.FlushFinalBlock()

            '暗号化データー取り出し
            Dim result As Byte() = ms.ToArray()

            'あとしまつ
            cs.Close()
            ms.Close()

            'バイト配列を文字列に
            crypted = System.Convert.ToBase64String(result)

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("暗号化に失敗しました", "",
                        MessageBoxButtons.OK, MessageBoxIcon.Error,
                        MessageBoxDefaultButton.Button1)
        End Try

        Return crypted

    End Function


    ''' <summary>
    ''' AES復号化
    ''' </summary>
    ''' <param name="str">復号化する文字列</param>
    ''' <param name="key">共有鍵</param>
    ''' <returns>復号化された文字列</returns>
    ''' <remarks>キーは半角英数32文字</remarks>
    Function DecryptString(ByVal str As String, ByVal key As String) As String

        ' As in EncryptString, a bad Base64 input or key shows the error box and returns "".
        Dim decrypted As String = ""
        Try

            '暗号化オブジェクト作成
            Dim csp As New AesCryptoServiceProvider
            '共有鍵をバイト配列にする
            Dim bufKey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)
            'AES共有鍵をセットする
            csp.Key = ResizeBytesArray(bufKey, csp.Key.Length)
            '初期化ベクトルにも共有鍵セット
            csp.IV = ResizeBytesArray(bufKey, csp.IV.Length)

            '復号化する文字列をバイト配列にする
            Dim bufStr As Byte() = System.Convert.FromBase64String(str)

            '復号化オブジェクト作成
            Dim ms As New MemoryStream(bufStr)
            ' Key and IV are derived exactly as in EncryptString, so only text encrypted with the
            ' same key string reads back correctly.
            Dim enc As ICryptoTransform = csp.CreateDecryptor

            '復号化オブジェクト作成
            Dim cs As New CryptoStream(ms, enc, CryptoStreamMode.Read)
            Dim result As String
            ' UTF-8 matches the encoding EncryptString used on the plain text.
            Dim sw As New StreamReader(cs, System.Text.Encoding.UTF8)

            '復号化データー取り出し
            result = sw.ReadToEnd()

            'あとしまつ
            sw.Close()
            cs.Close()
            ms.Close()

            decrypted = result

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("復号化に失敗しました", "",
                     MessageBoxButtons.OK, MessageBoxIcon.Error,
                     MessageBoxDefaultButton.Button1)
        End Try

        Return decrypted

    End Function

    ''' <summary>
    ''' バイト配列の要素数を変更する
    ''' </summary>
    ''' <param name="bytes">もとになるバイト列を示すBytes型</param>
    ''' <param name="newSize">新しい要素数</param>
    ''' <returns>要素数が変更された、Bytes型の値</returns>
    Private Function ResizeBytesArray(ByVal bytes As Byte(), ByVal newSize As Integer) As Byte()
        Dim i As Integer
        ' New Byte(newSize - 1) holds newSize bytes, all zero, so any slot the copy does not reach
        ' stays 0.
        Dim newBytes As Byte() = New Byte(newSize - 1) {}

        ' A 10-byte key into 32 slots copies bytes 0 to 9 and leaves 10 to 31 zero; a 32-byte key
        ' fills all 32 unchanged.
        If bytes.Length <= newSize Then
            '新しい配列の方が大きい時はそのままコピー
            For i = 0 To bytes.Length - 1
                newBytes(i) = bytes(i)
            Next
        Else
            '新しい配列の方が小さい時は、XORをとってコピー
            Dim key As Integer = 0
            ' Longer input folds into the array: for a 32-byte key and a 16-byte IV, slot i
            ' becomes bytes(i) Xor bytes(i + 16).
            For i = 0 To bytes.Length - 1
                newBytes(key) = newBytes(key) Xor bytes(i)
                key = key + 1
                ' Wrapping to 0 lets the fold cover input of any length.
                If key >= newBytes.Length Then key = 0
            Next
        End If

        Return newBytes
    End Function

#End Region

End Class
