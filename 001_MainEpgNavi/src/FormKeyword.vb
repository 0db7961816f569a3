''' <summary>
''' Asks for one favourite keyword (FormSearch's お気に入り追加). OK returns DialogResult.OK with
''' the word in txt_Keyword; Cancel or the close box returns Cancel.
''' </summary>
Public Class FormKeyword

End Class
