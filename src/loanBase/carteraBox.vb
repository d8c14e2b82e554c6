Imports CoreDB

Namespace Global.loanBase

    ''' <summary>Una cartera de préstamos (spGrupos) en una lista; se muestra con su nombre.</summary>
    Public Class carteraBox

        Public grupoRow As prestamosDS.spGruposRow

        Public Sub New(row As prestamosDS.spGruposRow)
            grupoRow = row
        End Sub

        ''' <summary>El GrupoID de la cartera.</summary>
        Public ReadOnly Property carteraIndex As Integer
            Get
                Return grupoRow.GrupoID
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return grupoRow.Grupo
        End Function

    End Class

End Namespace
