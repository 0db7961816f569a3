''' <summary>
''' One program_chase.txt entry: Display is the title shown, Value the saved line
''' "CHANNEL_CODE,TITLE".
''' </summary>
Public Class ChaseList
    Public Property Display As String
    Public Property Value As String

    Public Sub New(ByVal display As String, ByVal value As String)
        Me.Display = display
        Me.Value = value
    End Sub
End Class
