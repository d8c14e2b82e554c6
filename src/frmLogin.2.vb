Imports Config.Cfg
Partial Public Class frmLogin
    Inherits System.Windows.Forms.Form

End Class
