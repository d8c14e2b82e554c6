Imports CoreDB

Namespace Global.loanBase

    ''' <summary>Un préstamo en un informe: su fila, el nombre del cliente y sus saldos.</summary>
    Public Class cLoan

        Public prestamoRow As prestamosDS.spPrestamosRow
        Public clienteNombre As String
        Public oSaldos As Saldos

        ''' <summary>
        ''' Stores the three values as given, without checks; PrestamoID and ToString both read
        ''' prestamoRow, so a Nothing row makes them throw.
        ''' </summary>
        Public Sub New(row As prestamosDS.spPrestamosRow, nombre As String, saldos As Saldos)
            prestamoRow = row
            clienteNombre = nombre
            oSaldos = saldos
        End Sub

        Public ReadOnly Property PrestamoID As String
            Get
                Return prestamoRow.PrestamoID
            End Get
        End Property

        Public Overrides Function ToString() As String
            ' Joins the loan code and the client name with one space: code 17 and name X give "17
            ' X".
            Return PrestamoID & " " & clienteNombre
        End Function

    End Class

End Namespace
