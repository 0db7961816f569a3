''' <summary>
''' RD_Port holds any Integer; FormMain accepts only 1 through 65000 when loading.
''' </summary>
Public Class ClassXml

    ' RD IPアドレス
    Public RD_IP As String
    ' RD ポート番号
    Public RD_Port As Integer
    ' RD ユーザーID
    Public RD_UserName As String
    ' RD パスワード
    Public RD_Password As String

End Class
