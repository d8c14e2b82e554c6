Namespace Global.ProBase

    ''' <summary>Cambia el usuario de la sesión.</summary>
    Public Class frmManejarCredentials
        Inherits System.Windows.Forms.Form

        Public Event loadUser()

    End Class

End Namespace
