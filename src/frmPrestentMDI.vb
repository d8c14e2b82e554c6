''' <summary>La ventana principal dentro de un marco MDI.</summary>
Public Class frmPrestentMDI
    Inherits System.Windows.Forms.Form

    Public Sub New()
        IsMdiContainer = True
        Text = My.Application.Info.Title
        WindowState = FormWindowState.Maximized
    End Sub

End Class
