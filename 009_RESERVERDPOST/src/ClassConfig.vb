''' <summary>
''' Settings are plain public fields with no checks, so any allowed range, such as for RD_Model or
''' Mail_Type, rests on the code that fills them. Mail ports are strings ("25", "110") and need
''' parsing before numeric use. RD_IP, RD_UserID and RD_Password start as Nothing rather than empty
''' strings.
''' </summary>
Public Class ClassConfig

    '''<summary>1:CYNEZA_Style,2:OMC_Style,3:SINFONI_Style</summary>
    Public RD_Model As Integer

    ''' <summary>
    ''' Starts False and is not tied to RD_Model; setting one never changes the other.
    ''' </summary>
    Public RD_Model_EXT As Boolean = False

    '''<summary>IP</summary>
    Public RD_IP As String

    '''<summary>Port Number</summary>
    Public RD_Port As Integer

    '''<summary>UserID</summary>
    Public RD_UserID As String

    '''<summary>PassWord</summary>
    Public RD_Password As String

    '''<summary>RD’§˜^”•</summary>
    Public RD_Config As String = ""

    '''<summary>RDJnŽžŠÔ‚ï‚ ‚˜‚i1•ª</summary>
    Public StartTime1minus As Boolean

    '''<summary>RDI—¹ŽžŠÔ‚ï‚ ‚˜‚i1•ª</summary>
    Public EndTime1minus As Boolean

    '''<summary>RDI—¹ŽžŠÔ‚ï‚ ‚˜‚j1•ª</summary>
    Public EndTime1plus As Boolean

    '''<summary>MTG‚Ì‰Èˆö‚s‚ñ</summary>
    Public Extend As Boolean

    '''<summary>MTG‚Ì‰ÈˆöŠÔ</summary>
    Public Extend_Time As Integer

    '''<summary>Ú×‚ð•Û‘¶‚·‚é^‚s‚ñ</summary>
    Public Reserve_Save As Boolean


    '''<summary>0:‚à‚Ô 1:SMTP 2:CGI</summary>
    Public Mail_Type As Integer = 0

    '<summary>MAIL From</summary>
    Public Mail_From As String = ""
    '''<summary>MAIL TO</summary>
    Public Mail_To As String = ""

    '<summary>MAIL Smtp</summary>
    Public Mail_Smtp As String = ""
    '''<summary>MAIL SmtpPort</summary>
    Public Mail_SmtpPort As String = "25"
    '''<summary>MAIL Password</summary>
    Public Mail_RdMailPass As String = "RdStyle"

    '''<summary>MAIL Pro‚Ì^U</summary>
    Public Mail_Pro As Boolean = False

    '<summary>MAIL Pro‚ÌUserID</summary>
    Public Mail_UserID As String = ""

    '<summary>MAIL Pro‚ÌPassword</summary>
    Public Mail_MailPass As String = ""

    '''<summary>MAIL‚ÌSendType FALSE:to_CYNEZAStyle</summary>
    Public Mail_Smtp_Type As Integer = 0

    '''<summary>MAIL‚ÌSSL Style Pro‚Ì^U</summary>
    Public Mail_Use_SSL As Boolean = True

    '<summary>MAIL Pop</summary>
    Public Mail_Pop As String = ""
    '''<summary>MAIL PopPort</summary>
    Public Mail_PopPort As String = "110"

End Class
