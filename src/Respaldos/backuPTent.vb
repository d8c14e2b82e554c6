Namespace Global.Respaldos

    ''' <summary>Respaldo y restauración de la base de datos de la empresa.</summary>
    Public Class backuPTent
    End Class

End Namespace
