''' <summary>
''' Serialized as XML for both the local settings file and each reservation's file under
''' PLUGIN\GET_REC.
''' </summary>
Public Class ClassConfig
    Public RD_Model As Integer '予約モデル
    Public RD_Model_EXT As Boolean '予約モデル拡張
    Public RD_IP As String 'ルーターのIPアドレス
    Public RD_Port As Integer 'ポート
    Public RD_UserID As String 'ログインID
    Public RD_Password As String 'ログインパスワード

    Public StartTime1minus As Boolean '開始時間を1分早める
    Public EndTime1minus As Boolean '終了時間を1分早める
    Public EndTime1plus As Boolean '終了時間を1分遅らせる
    Public Extend As Boolean '延長する
    Public Extend_Time As Integer '延長時間

    Public Reserve_Save As Boolean '予約時に録画予約フォルダへチェックが入っていた
End Class
