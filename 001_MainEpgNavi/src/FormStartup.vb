''' <summary>
''' Shown on the first start, when there is no config.xml yet: OK goes on to the settings,
''' Cancel (or the close box) closes the program.
''' </summary>
Public Class FormStartup

End Class
