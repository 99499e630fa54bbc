Partial Public Class FormDPC
    Inherits System.Windows.Forms.Form

End Class
