Imports CoreDB
Imports coreTypes
Imports coreTech

Namespace Global.ProBase

    ''' <summary>Los recursos de la empresa en loanDocuments: empleados, oficinas, clientes buscados, contadores y el estado de los préstamos.</summary>
    Partial Public Class loanDocuments
        Inherits coreTech.dataManager

        Public spOficinasTA As New RecursosHDSTableAdapters.spOficinasTableAdapter

#Region "Empleados y oficinas"

        ''' <summary>El empleado, o Nothing si no existe.</summary>
        Public Function retrieveEmpleado(empleadoID As Integer) As Empleado
            Dim row As RecursosHDS.spEmpleadosRow = retrieveEmpleadoRow(empleadoID)
            If row Is Nothing Then Return Nothing
            Return New Empleado(row)
        End Function

        ''' <summary>Las filas como Empleado (el arreglo es Empleado(), así que se puede asignar a uno).</summary>
        Private Function comoEmpleados(tabla As RecursosHDS.spEmpleadosDataTable) As Object()
            Dim oEmpleados As New List(Of Empleado)
            For Each row As RecursosHDS.spEmpleadosRow In tabla
                oEmpleados.Add(New Empleado(row))
            Next
            Return oEmpleados.ToArray
        End Function

        ''' <summary>Los empleados en ese estado, por nombre.</summary>
        Public Function retrieveEmpleados(estado As empleadoEstado) As Object()
            Return comoEmpleados(spEmpleadosTA.spEmpleadosEstado(CShort(estado)))
        End Function

        ''' <summary>Los encargados (gerentes activos) de la oficina.</summary>
        Public Function retrieveEncargados(oficinaID As Integer) As Object()
            Return comoEmpleados(spEmpleadosTA.spEmpleadosOficinaIDCargo(oficinaID, RecursoRol.Gerente, CShort(empleadoEstado.activo)))
        End Function

        ''' <summary>Los empleados activos de la oficina, por cargo (el gerente primero) y nombre.</summary>
        Public Function retrieveSucursalTeam(sucursalID As Integer) As Object()
            Return comoEmpleados(spEmpleadosTA.spEmpleadosOficinaIDEstado(sucursalID, CShort(empleadoEstado.activo)))
        End Function

        ''' <summary>Los empleados activos de la oficina (vacío si no tiene).</summary>
        Public Function retrieveEmpeladosPorSucursal(oficinaID As Integer) As Object()
            Return comoEmpleados(spEmpleadosTA.spEmpleadosOficinaIDEstado(oficinaID, CShort(empleadoEstado.activo)))
        End Function

        ''' <summary>
        ''' Los empleados en ese estado con uno de los siete cargos (se repite cargoInactivo para
        ''' pedir menos), por cargo y nombre.
        ''' </summary>
        Public Function retrieveteam(estado As empleadoEstado, cargo1 As RecursoRol, cargo2 As RecursoRol, cargo3 As RecursoRol, cargo4 As RecursoRol,
                                     cargo5 As RecursoRol, cargo6 As RecursoRol, cargo7 As RecursoRol) As Object()
            Return comoEmpleados(spEmpleadosTA.spEmpleadosCargosEstado(CShort(estado), cargo1, cargo2, cargo3, cargo4, cargo5, cargo6, cargo7))
        End Function

        ''' <summary>Las oficinas en ese estado.</summary>
        Public Function retrieveOficinas(estado As EstadoDeSucursal) As Sucursal()
            Dim oSucursales As New List(Of Sucursal)
            For Each row As RecursosHDS.spOficinasRow In spOficinasTA.spOficinasEstado(CShort(estado))
                oSucursales.Add(New Sucursal(row))
            Next
            Return oSucursales.ToArray
        End Function

        ''' <summary>
        ''' Las oficinas que el empleado puede ver: todas las abiertas para el gerente o quien tiene
        ''' acceso multisucursal; si no, sólo la suya.
        ''' </summary>
        Public Function retrieveSucursales(empleadoID As Integer, cargo As RecursoRol) As Sucursal()
            If cargo = RecursoRol.Gerente OrElse estaAutorizado(Funciones.accesoMultisucursal, cargo) Then
                Return retrieveOficinas(EstadoDeSucursal.abierta)
            End If
            Dim empleadoRow As RecursosHDS.spEmpleadosRow = retrieveEmpleadoRow(empleadoID)
            If empleadoRow Is Nothing Then Return New Sucursal() {}
            Dim oficinaRow As RecursosHDS.spOficinasRow = spOficinasTA.spOficinaID(empleadoRow.OficinaID).FirstOrDefault()
            If oficinaRow Is Nothing Then Return New Sucursal() {}
            Return New Sucursal() {New Sucursal(oficinaRow)}
        End Function

#End Region

#Region "Préstamos"

        ''' <summary>El préstamo leído de la base de datos, o Nothing si no existe.</summary>
        Public Function retrievePrestamoRow(prestamoID As String) As prestamosDS.spPrestamosRow
            Return spPrestamosTA.spPrestamoID(prestamoID).FindByPrestamoID(prestamoID)
        End Function

        ''' <summary>
        ''' Escribe la fila del préstamo (una fila de una tabla o una copia suelta) sobre el préstamo
        ''' de ese código y avisa con OnModificarPrestamo.
        ''' </summary>
        Public Sub actualizarPrestamo(prestamoRow As prestamosDS.spPrestamosRow)
            If spPrestamosTA.UpdatePrestamo(prestamoRow) = 0 Then Throw New ArgumentException("No existe el préstamo " & prestamoRow.PrestamoID & ".")
            If prestamoRow.RowState = DataRowState.Modified Then prestamoRow.AcceptChanges()
            RaiseEvent OnModificarPrestamo(prestamoRow.PrestamoID)
        End Sub

        ''' <summary>Cambia el estado y la etapa del préstamo, en la fila y en la base de datos, y avisa con OnModificarPrestamo.</summary>
        Public Sub modificarEstado(prestamoRow As prestamosDS.spPrestamosRow, estado As estadoDePrestamo, etapa As etapaDePrestamo)
            Dim fecha As Date = currentTime
            spPrestamosTA.spUpdateEstadoEtapa(CShort(estado), CShort(etapa), fecha, prestamoRow.PrestamoID)
            prestamoRow.Estado = CShort(estado)
            prestamoRow.Etapa = CShort(etapa)
            prestamoRow.EstadoModificado = fecha
            If prestamoRow.RowState = DataRowState.Modified Then prestamoRow.AcceptChanges()
            RaiseEvent OnModificarPrestamo(prestamoRow.PrestamoID)
        End Sub

        ''' <summary>
        ''' Pasa los préstamos a la firma o agencia de cobro elegida (FirmaLegalID) y a la etapa
        ''' Legal. Devuelve el texto para la barra de estado.
        ''' </summary>
        Public Function ponerEnColeccion(prestamos() As String, recursoRow As RecursosHDS.spEmpleadosRow) As String
            If recursoRow Is Nothing Then Return "No se eligió a quién poner los préstamos en colección."
            If prestamos Is Nothing OrElse prestamos.Length = 0 Then Return "No hay préstamos seleccionados para poner en colección."
            Dim cuenta As Integer = 0
            Dim fecha As Date = currentTime
            For Each prestamoID As String In prestamos
                cuenta += spPrestamosTA.spUpdateFirmaLegal(recursoRow.EmpleadoID, CShort(etapaDePrestamo.Legal), fecha, prestamoID)
                RaiseEvent OnModificarPrestamo(prestamoID)
            Next
            Return cuenta & " préstamo(s) puestos en colección con " & Trim(recursoRow.Nombre & " " & recursoRow.Apellido) & "."
        End Function

        ''' <summary>
        ''' Prueba de desarrollo (LoanControl la llama en vez de cobrar en la máquina de desarrollo):
        ''' calcula los saldos del préstamo a hoy y los muestra y anota.
        ''' </summary>
        Public Sub pruebaPrestamoRow(prestamoRow As prestamosDS.spPrestamosRow, PTent As GarveLin.frmPresTent)
            Dim oPrueba As New loanBase.Saldos
            oLoans.calcularSaldo(prestamoRow, currentDate, False, True, oPrueba, False)
            Dim texto As String = "Préstamo " & prestamoRow.PrestamoID & ": cobrado " & FormatCurrency(oPrueba.rTotalCobrado) &
                                  ", atrasado " & FormatCurrency(oPrueba.totalAtrasado) & " en " & oPrueba.cuotasAtrasadas & " cuota(s)" &
                                  ", capital pendiente " & FormatCurrency(oPrueba.rCapitalPendiente) &
                                  ", balance " & FormatCurrency(oPrueba.curBalance) &
                                  ", deuda al término " & FormatCurrency(oPrueba.deudaAlTermino) & "."
            Debug.debugg.handleMessage(texto, "pruebaPrestamoRow", True, True)
        End Sub

        ''' <summary>
        ''' El próximo número del contador indice (ver retrieveNextIndex), avanzándolo incremento
        ''' veces; el contador es de la empresa, no del empleado que lo pide.
        ''' </summary>
        Public Function processIndex(indice As IndexesID, empleadoID As Integer, incremento As Integer, tipo As IDtype) As Long
            If incremento < 1 Then Return spIndicesTA.spIndiceActual(indice)
            Dim valor As Long = 0
            For i As Integer = 1 To incremento
                valor = retrieveNextIndex(indice)
            Next
            Return valor
        End Function

#End Region

#Region "Clientes"

        ''' <summary>
        ''' Busca clientes por el término: un formato de identificación (idFormatID = su tipo de
        ''' documento), "Número de Cédula", "Fecha De Nacimiento", "Nombres", "Apellidos", "Nombre
        ''' Completo", "Apodo", "Número de ..." (el ClienteID) o el código del préstamo ("Cuenta
        ''' (Préstamo, Código)", "Préstamo", "Código", "Código de Préstamo"). Devuelve {cantidad, fila} si hay un cliente,
        ''' {cantidad, tabla} si hay varios, {-1, tabla de préstamos} si se buscó por código y se
        ''' halló, o {0, Nothing}.
        ''' </summary>
        Public Function buscarCliente(termino As String, valor As Object, idFormatID As Integer) As Object()
            Dim texto As String = If(valor Is Nothing, "", CStr(valor).Trim)
            Dim clientes As ClientesDS.spClientesDataTable = Nothing
            Dim nombre As String = If(termino, "").Trim

            If idFormatID >= 0 Then
                clientes = spClientesTA.spClientesIDCard(texto, CShort(idFormatID), CShort(Entidades.Clientes))
            ElseIf nombre.StartsWith("Cuenta(Préstamo", StringComparison.OrdinalIgnoreCase) OrElse nombre = "Préstamo" OrElse nombre.StartsWith("Código", StringComparison.OrdinalIgnoreCase) OrElse nombre = "Cuenta" Then
                Dim prestamos As prestamosDS.spPrestamosDataTable = spPrestamosTA.spPrestamosBuscarID(texto)
                If prestamos.Count = 0 Then Return New Object() {0, Nothing}
                Return New Object() {-1, prestamos}
            Else
                Select Case nombre
                    Case "Fecha De Nacimiento"
                        clientes = spClientesTA.spClientesFechaDeNacimiento(CDate(valor))
                    Case "Número de Cédula"
                        clientes = spClientesTA.spClientesIDCard(texto, 0S, CShort(Entidades.Clientes))
                    Case "Nombres"
                        clientes = spClientesTA.spClientesBuscarNombres(texto)
                    Case "Apellidos"
                        clientes = spClientesTA.spClientesBuscarApellidos(texto)
                    Case "Apodo"
                        clientes = spClientesTA.spClientesBuscarApodo(texto)
                    Case Else
                        Dim clienteID As Integer
                        If nombre.StartsWith("Número de ", StringComparison.OrdinalIgnoreCase) AndAlso Integer.TryParse(texto, clienteID) Then
                            clientes = spClientesTA.spClienteID(clienteID)
                        Else
                            clientes = spClientesTA.spClientesBuscarNombreCompleto(texto)
                        End If
                End Select
            End If

            If clientes.Count = 0 Then Return New Object() {0, Nothing}
            If clientes.Count = 1 Then Return New Object() {1, clientes(0)}
            Return New Object() {clientes.Count, clientes}
        End Function


#End Region

    End Class

End Namespace
