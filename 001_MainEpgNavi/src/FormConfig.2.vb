Partial Public Class FormConfig
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

End Class
