Partial Public Class frmPresTent
    Inherits System.Windows.Forms.Form

End Class
