Namespace Global.CoreBase

    ''' <summary>Confirma los datos de una operación antes de guardarla.</summary>
    Public Class frmConfirmDatos
        Inherits System.Windows.Forms.Form

        Public Event resetConfirmacion(confirmarSiempre As Boolean)

    End Class

End Namespace
