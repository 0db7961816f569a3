' Dialog that lists each subdirectory of the assembly's folder in a combo box and selects the
' first entry. It closes with OK or Cancel.
Imports System.IO
Public Class FormDef
    Dim Get_RD_Name As String = ""
    Dim Get_RD_New_Name As String = ""
    Dim Get_RD_New_Menu As String = ""
    ''' <summary>
    ''' The trailing backslash is added when the field is initialized, before Load runs.
    ''' </summary>
    Dim PluginFilePath As String = ClassMain.GetAssmblyDirecrtory() & "\"
    Dim files As New ArrayList
    Dim Directories As New ArrayList

    Private Sub FormDef_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'コンボボックスを初期化
        Dim temp() As String
        ' Returns full paths of immediate subdirectories only, not nested ones.
        temp = Directory.GetDirectories(PluginFilePath)
        ' Full paths stay in the same order as the combo items, so index i maps back to a path.
        Directories.AddRange(temp)
        cmb_RD.Items.Clear()
        Dim dirname As String
        For Each dirname In Directories
            ' Anything after a folder name's last dot is dropped, so "RD.v2" shows as "RD".
            cmb_RD.Items.Add(Path.GetFileNameWithoutExtension(dirname))
        Next
        ' Setting SelectedIndex to 0 on an empty list would throw.
        If cmb_RD.Items.Count > 0 Then
            cmb_RD.SelectedIndex = 0
        End If
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
