Imports CoreDB
Imports coreTypes
Imports loanBase

Namespace Global.coreTech

    ''' <summary>Un empleado y sus carteras de préstamos.</summary>
    Public Class Empleado

        Public empleadoRow As RecursosHDS.spEmpleadosRow
        Private spGruposTA As New prestamosDSTableAdapters.spGruposTableAdapter
        Private spGruposPrestamosTA As New prestamosDSTableAdapters.spGruposPrestamosTableAdapter

        Public Sub New(row As RecursosHDS.spEmpleadosRow)
            empleadoRow = row
        End Sub

        Public ReadOnly Property EmpleadoID As Integer
            Get
                Return empleadoRow.EmpleadoID
            End Get
        End Property

        Public ReadOnly Property OficinaID As Integer
            Get
                Return empleadoRow.OficinaID
            End Get
        End Property

        Public ReadOnly Property cargo As RecursoRol
            Get
                Return CType(empleadoRow.Cargo, RecursoRol)
            End Get
        End Property

        ''' <summary>Nombre y apellido, como se muestra en las listas.</summary>
        Public Overrides Function ToString() As String
            If empleadoRow Is Nothing Then Return ""
            Return Trim(empleadoRow.Nombre & " " & empleadoRow.Apellido)
        End Function

        Public Sub destroy()
            empleadoRow = Nothing
            spGruposTA = Nothing
            spGruposPrestamosTA = Nothing
        End Sub

#Region "Carteras"

        ''' <summary>Crea una cartera vacía del empleado con ese nombre.</summary>
        Public Sub crearCartera(nombre As String, empleadoID As Integer, tipo As tipoDeCarteras)
            If nombre Is Nothing OrElse nombre.Trim = "" Then Throw New ArgumentException("La cartera necesita un nombre.")
            spGruposTA.InsertGrupo(nombre.Trim, empleadoID, CShort(tipo))
        End Sub

        ''' <summary>Las carteras de ese tipo de este empleado, por nombre.</summary>
        Public Function retrieveCarteras(tipo As tipoDeCarteras) As carteraBox()
            Dim oCarteras As New List(Of carteraBox)
            For Each grupoRow As prestamosDS.spGruposRow In spGruposTA.spGruposEmpleadoIDTipo(EmpleadoID, CShort(tipo))
                oCarteras.Add(New carteraBox(grupoRow))
            Next
            Return oCarteras.ToArray
        End Function

        ''' <summary>Borra la cartera del empleado con sus préstamos (los préstamos no se tocan).</summary>
        Public Sub removeCartera(empleadoID As Integer, carteraIndex As Integer)
            If spGruposTA.spGruposEmpleadoID(empleadoID).FindByGrupoID(carteraIndex) Is Nothing Then
                Throw New ArgumentException("La cartera no es del empleado " & empleadoID & ".")
            End If
            spGruposPrestamosTA.DeleteGrupo(carteraIndex)
            spGruposTA.DeleteGrupo(carteraIndex, empleadoID)
        End Sub

        ''' <summary>
        ''' Agrega los préstamos a la cartera del empleado; numAdded cuenta los que no estaban ya
        ''' en ella.
        ''' </summary>
        Public Sub addToCartera(empleadoID As Integer, carteraIndex As Integer, itemList() As String, carteraName As String, ByRef numAdded As Short)
            numAdded = 0
            If itemList Is Nothing Then Exit Sub
            If spGruposTA.spGruposEmpleadoID(empleadoID).FindByGrupoID(carteraIndex) Is Nothing Then
                Throw New ArgumentException("La cartera """ & carteraName & """ no es del empleado " & empleadoID & ".")
            End If
            For Each prestamoID As String In itemList
                numAdded += CShort(spGruposPrestamosTA.Insert(carteraIndex, prestamoID))
            Next
        End Sub

        ''' <summary>Retira los préstamos de la cartera del empleado.</summary>
        Public Sub removeFromCartera(empleadoID As Integer, carteraIndex As Integer, itemList() As String)
            If itemList Is Nothing Then Exit Sub
            For Each prestamoID As String In itemList
                spGruposPrestamosTA.DeleteDeEmpleado(empleadoID, carteraIndex, prestamoID)
            Next
        End Sub

        ''' <summary>Retira los préstamos de todas las carteras del empleado.</summary>
        Public Sub removeFromCarteras(empleadoID As Integer, itemList() As String)
            If itemList Is Nothing Then Exit Sub
            For Each prestamoID As String In itemList
                spGruposPrestamosTA.DeleteDeCarteras(empleadoID, prestamoID)
            Next
        End Sub

#End Region

    End Class

End Namespace
