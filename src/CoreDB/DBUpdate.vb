Namespace Global.CoreDB

    ''' <summary>Actualiza la estructura de la base de datos.</summary>
    Public Class DBUpdate
    End Class

    ''' <summary>La sesión de asistencia remota.</summary>
    Public Class frmAsistencia
        Inherits System.Windows.Forms.Form
    End Class

End Namespace
