Imports System.Net.Mail
Imports SD = System.Drawing.Color
Imports CoreConfig
Imports loanConfig
Imports ProConfig
Imports tsCore
Imports tsDocument
Imports tsCore.Constantes

Partial Public Class frmPresTent
    Inherits System.Windows.Forms.Form

End Class
