''' <summary>
''' Public fields hold connection settings for an RD target; only the two Boolean flags have
''' defaults.
''' </summary>
Public Class ClassConfig
    Public RD_Model As Integer
    Public RD_Model_EXT As Boolean = False
    Public RD_Model_OverX9 As Boolean = False
    Public RD_IP As String
    Public RD_Port As Integer
    Public RD_UserID As String
    Public RD_Password As String
    Public RD_Color As String
End Class
