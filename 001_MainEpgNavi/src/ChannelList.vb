''' <summary>
''' One entry of FormConfig's user channel list: Display is the channel name shown, Value the
''' eight comma-separated user_channel.dat fields after SORT.
''' </summary>
Public Class ChannelList
    Public Property Display As String
    Public Property Value As String

    Public Sub New(ByVal display As String, ByVal value As String)
        Me.Display = display
        Me.Value = value
    End Sub
End Class
