Namespace Global.CoreBase

    ''' <summary>Elige el tamaño de la letra de las ventanas.</summary>
    Public Class frmSize
        Inherits System.Windows.Forms.Form

        Public Event cambiarFont(fontSize As Integer)

    End Class

End Namespace
