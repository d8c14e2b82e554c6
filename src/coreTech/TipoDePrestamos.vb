Imports CoreDB

Namespace Global.coreTech

    ''' <summary>Un tipo de préstamo en una lista; se muestra con su nombre.</summary>
    Public Class TipoDePrestamos

        Public tipoDePrestamoRow As prestamosDS.spTiposDePrestamosRow

        Public Sub New(row As prestamosDS.spTiposDePrestamosRow)
            tipoDePrestamoRow = row
        End Sub

        Public ReadOnly Property tipoDePrestamoID As Short
            Get
                Return tipoDePrestamoRow.TipoDePrestamoID
            End Get
        End Property

        ''' <summary>El nombre del tipo: LoanControl.NuevoPrestamo lo busca por este texto.</summary>
        Public Overrides Function ToString() As String
            Return tipoDePrestamoRow.TipoDePrestamo
        End Function

    End Class

End Namespace
