Imports CoreDB

Namespace Global.coreTech

    ''' <summary>Una oficina (sucursal) de la empresa en una lista.</summary>
    Public Class Sucursal

        Public oficinaRow As RecursosHDS.spOficinasRow

        Public Sub New(row As RecursosHDS.spOficinasRow)
            oficinaRow = row
        End Sub

        Public ReadOnly Property SucursalID As Integer
            Get
                Return oficinaRow.OficinaID
            End Get
        End Property

        Public ReadOnly Property name As String
            Get
                Return oficinaRow.Oficina
            End Get
        End Property

        ''' <summary>El código de la oficina (como en los códigos de préstamo) y su nombre.</summary>
        Public Overrides Function ToString() As String
            Return Format(SucursalID, Config.curConf.ofinaIDFormat) & " - " & name
        End Function

    End Class

End Namespace
