''' <summary>
''' Settings record that ClassMain serializes to and from the XML config file; each public field
''' becomes an element, and Check_Config supplies the defaults.
''' </summary>
Public Class ClassXml

    Public RD_IP As String
    Public RD_Port As Integer
    Public Response_Port As Integer
    Public Host_Auto As Boolean
    Public Host_Select As Boolean
    Public Response_HostName As String
    Public StartTime1minus As Boolean
    Public EndTime1minus As Boolean
    Public EndTime1plus As Boolean
    Public Extend As Boolean
    Public Extend_Time As Integer
    Public Browser_Default As Boolean
    Public Browser_Select As Boolean
    Public Browser_Path As String

End Class
