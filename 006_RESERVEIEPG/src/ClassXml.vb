''' <summary>
''' Settings stored as XML in the .config: output folder and extension, how the file is opened, and
''' start/end minute adjustments.
''' </summary>
Public Class ClassXml

    Public FileSave_Dir As String
    Public File_Extention As String
    Public Run_Now As Boolean
    Public Run_Program1 As Boolean
    Public Run_Program2 As Boolean
    Public Run_Program_Path As String
    Public Run_FileDel As Boolean
    Public StartTime1minus As Boolean
    Public EndTime1minus As Boolean
    Public EndTime1plus As Boolean
    Public Extend As Boolean
    Public Extend_Time As Integer

End Class
