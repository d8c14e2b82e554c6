Imports CoreDB
Imports coreTypes

Namespace Global.ProBase

    ''' <summary>
    ''' Los préstamos de la empresa: el acceso a sus datos, sus parámetros, los permisos y los
    ''' documentos e informes (estos en otras partes de la clase).
    ''' </summary>
    Partial Public Class loanDocuments

        ''' <summary>
        ''' Loan data access for the company: each stored-procedure table gets its own public
        ''' TableAdapter, created with the instance, and the working rows and tables are shared
        ''' state that callers fill and read between calls. The helpers below read and write
        ''' numbered parameters, map a loan's state to its settled state, load provinces and return
        ''' counter values. Permission checks need an order: set empleadoAutorizaciones first to
        ''' load that employee's authorizations, then call estaAutorizado, which reads the loaded
        ''' table.
        ''' </summary>
        Public Event OnModificarPrestamo(prestamoID As String)
        Public Event prestamoGuardado()

        ''' <summary>El cálculo de las cuotas, los saldos y los cargos de los préstamos.</summary>
        Public oLoans As New loanBase.loanManager

#Region "TableAdapters"
        ''' <summary>
        ''' Each loanDocuments instance creates its own adapters, so two instances never share an
        ''' adapter object, although they read the same database.
        ''' </summary>
        Public spParametrosTA As New spParametrosTableAdapter
        Public spEmpleadosTA As New RecursosHDSTableAdapters.spEmpleadosTableAdapter
        Public spAutorizacionesTA As New RecursosHDSTableAdapters.spAutorizacionesTableAdapter
        Public spIndicesTA As New PresTentDSTableAdapters.spIndicesTableAdapter
        Public spPrestamosTA As New prestamosDSTableAdapters.spPrestamosTableAdapter
        Public spTiposDePrestamosTA As New prestamosDSTableAdapters.spTiposDePrestamosTableAdapter
        Public spGarantiasTA As New prestamosDSTableAdapters.spGarantiasTableAdapter
        Public spGarantiasTipoTA As New prestamosDSTableAdapters.spGarantiasTipoTableAdapter
        Public spGruposTA As New prestamosDSTableAdapters.spGruposTableAdapter
        Public spGruposPrestamosTA As New prestamosDSTableAdapters.spGruposPrestamosTableAdapter
        Public spPagosViewTA As New prestamosDSTableAdapters.spPagosViewTableAdapter
        Public spCuotasListViewTA As New prestamosDSTableAdapters.spCuotasListViewTableAdapter
        Public spCuotasTA As New prestamosDSTableAdapters.spCuotasTableAdapter
        Public spImpuestoPrestamosTA As New prestamosDSTableAdapters.spImpuestoPrestamosTableAdapter
        Public spAbonosTA As New cobrosDSTableAdapters.spAbonosTableAdapter
        Public spCostosLegalesTA As New cobrosDSTableAdapters.spCostosLegalesTableAdapter
        Public spTipoDeCostosTA As New cobrosDSTableAdapters.spTipoDeCostosTableAdapter
        Public spRecibosTA As New cobrosDSTableAdapters.spRecibosTableAdapter
        Public spTipoDeCobrosTA As New cobrosDSTableAdapters.spTipoDeCobrosTableAdapter
        Public spSegurosTA As New segurosDSTableAdapters.spSegurosTableAdapter
        Public spSegurosPagosTA As New segurosDSTableAdapters.spSegurosPagosTableAdapter
        Public spClientesTA As New ClientesDSTableAdapters.spClientesTableAdapter
        Public spIDCardsTA As New ClientesDSTableAdapters.spIDCardsTableAdapter
        Public spDireccionesTA As New ContactsDSTableAdapters.spDireccionesTableAdapter
        Public spCuentasTA As New CuentasDSTableAdapters.spCuentasTableAdapter
        Public spTransaccionesTA As New CuentasDSTableAdapters.spTransaccionesTableAdapter
        Public spCuentasCertificadoDepositosTA As New CuentasDSTableAdapters.spCuentasCertificadoDepositosTableAdapter
        Public spLibretasTA As New CuentasDSTableAdapters.spLibretasTableAdapter
        Public spTransRelacionesTA As New CuentasDSTableAdapters.spTransRelacionesTableAdapter
#End Region

#Region "Filas y tablas de trabajo"
        Public curPrestamoID As String
        Public spPrestamosRow As prestamosDS.spPrestamosRow
        Public spPagosViewTable As prestamosDS.spPagosViewDataTable
        Public spPagosViewRow As prestamosDS.spPagosViewRow
        Public spCuotasListViewTAble As prestamosDS.spPagosViewDataTable
        Public spCuotaListViewRow As prestamosDS.spPagosViewRow
        Public spCuotasTable As prestamosDS.spCuotasDataTable
        Public spCuotasRow As prestamosDS.spCuotasRow
        Public spGarantiasRow As prestamosDS.spGarantiasRow
        ''' <summary>
        ''' Most working rows and tables here stay Nothing until a caller assigns them; this one,
        ''' spCuentasTable and curAutorizacionesTable start as empty tables, so code can read them
        ''' before any load without a null check.
        ''' </summary>
        Public spSolicitudesTable As New prestamosDS.spSolicitudesDataTable
        Public spTiposDePrestamosTable As prestamosDS.spTiposDePrestamosDataTable
        Public spTiposDePrestamoRow As prestamosDS.spTiposDePrestamosRow
        Public spImpuestoPrestamosTable As prestamosDS.spImpuestoPrestamosDataTable
        Public spImpuestoPrestamoRow As prestamosDS.spImpuestoPrestamosRow
        Public spAbonosTable As cobrosDS.spAbonosDataTable
        Public spAbonosRow As cobrosDS.spAbonosRow
        Public spCostosLegalesTable As cobrosDS.spCostosLegalesDataTable
        Public spCostosLegalesRow As cobrosDS.spCostosLegalesRow
        Public spRecibosTable As cobrosDS.spRecibosDataTable
        Public spRecibosRow As cobrosDS.spRecibosRow
        Public spTipoDeCobrosTable As cobrosDS.spTipoDeCobrosDataTable
        Public spTipoDeCobroRow As cobrosDS.spTipoDeCobrosRow
        Public spSegurosTable As segurosDS.spSegurosDataTable
        Public spSegurosRow As segurosDS.spSegurosRow
        Public spClienteRow As ClientesDS.spClientesRow
        Public spIDCardRow As ClientesDS.spIDCardsRow
        Public spCuentasTable As New CuentasDS.spCuentasDataTable
        Public spCuentaRow As CuentasDS.spCuentasRow
        Public spTransaccionesTable As CuentasDS.spTransaccionesDataTable
        Public spTransaccionRow As CuentasDS.spTransaccionesRow
        Public spCuentasCertificadoDepositosTable As CuentasDS.spCuentasCertificadoDepositosDataTable
        Public spLibretasTable As CuentasDS.spLibretasDataTable
        Public spLibretaRow As CuentasDS.spLibretasRow
        Public spEmpleadosRow As RecursosHDS.spEmpleadosRow
        Public spAutorizacionRow As RecursosHDS.spAutorizacionesRow
        ''' <summary>
        ''' Starts empty, so estaAutorizado returns False for every function and every non-manager
        ''' cargo until empleadoAutorizaciones has been set.
        ''' </summary>
        Public curAutorizacionesTable As New RecursosHDS.spAutorizacionesDataTable
        ''' <summary>La fila de la instalación (el país de la empresa), leída cuando se pide.</summary>
        Public ReadOnly Property spInstalacionRow As PresTentDS.spInstalacionRow
            Get
                ' A new adapter and query on every read, with no caching; FirstOrDefault gives
                ' Nothing when the table has no row, so callers that read several columns should
                ' keep the row in a local.
                Return New PresTentDSTableAdapters.spInstalacionTableAdapter().spInstalacion().FirstOrDefault()
            End Get
        End Property
        Public spDireccionesTable As ContactsDS.spDireccionesDataTable
        Public spDireccionesRow As ContactsDS.spDireccionesRow
        Public spTelefoniaTable As ContactsDS.spTelefoniaDataTable
        Public spEmailTable As ContactsDS.spEmailDataTable
        Public spEmpleoTable As ContactsDS.spEmpleoDataTable
        Public spReferenciaTable As ContactsDS.spReferenciasDataTable
        Public spTransRelacionesTable As CuentasDS.spTransRelacionesDataTable
        Public spTransRelacionRow As CuentasDS.spTransRelacionesRow
#End Region

        ''' <summary>Los préstamos de la empresa (LoanControl lo alcanza como oPrestamos.oPrestamos).</summary>
        Public ReadOnly Property oPrestamos As loanDocuments
            Get
                ' Returns the instance itself, so oPrestamos.oPrestamos and the object it came
                ' from are the same object, with the same adapters and working rows.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' El estado de un préstamo que se salda estando en ese estado: el estado saldado que le
        ''' corresponde (notificado, intimado, demandado, embargado, advertido, atrasado o al día);
        ''' cualquier otro se salda como prematuro.
        ''' </summary>
        Public Function saldarPrestamoEstado(estado As estadoDePrestamo, razon As estadoCtaDeretiro) As estadoDePrestamo
            ' Both the settled form of a state and its in-progress form map to the same settled
            ' state; for example, enDemanda and demandado both give SaldadoDemandado. A value that
            ' no Case lists, including a state that is already settled, falls to Case Else and
            ' gives saldadoPrematuro.
            Select Case estado
                Case estadoDePrestamo.notificado, estadoDePrestamo.enNotificacion : Return estadoDePrestamo.SaldadoNotificado
                Case estadoDePrestamo.Intimado, estadoDePrestamo.enIntimacion : Return estadoDePrestamo.SaldadoIntimado
                Case estadoDePrestamo.demandado, estadoDePrestamo.enDemanda : Return estadoDePrestamo.SaldadoDemandado
                Case estadoDePrestamo.embargado, estadoDePrestamo.embargando : Return estadoDePrestamo.SaldadoEmbargado
                Case estadoDePrestamo.advertido, estadoDePrestamo.enAdvertencia : Return estadoDePrestamo.SaldadoAdvertido
                Case estadoDePrestamo.atrasado, estadoDePrestamo.incumpliendo : Return estadoDePrestamo.saldadoAtrasado
                Case estadoDePrestamo.cumpliendo : Return estadoDePrestamo.saldadoCumpliendo
                Case Else : Return estadoDePrestamo.saldadoPrematuro
            End Select
        End Function

        ''' <summary>Las provincias de las direcciones, para las listas de direcciones.</summary>
        Public provincias() As String = {}

        ''' <summary>Carga las provincias de las direcciones guardadas en provincias.</summary>
        Public Sub cargarProvincia()
            ' Replaces the whole array with one entry per row that spProvincias returns, in that
            ' order; until this runs, provincias is an empty array rather than Nothing. CStr
            ' throws on a DBNull Provincia value.
            provincias = spDireccionesTA.spProvincias().Rows.Cast(Of DataRow).Select(Function(fila) CStr(fila("Provincia"))).ToArray()
        End Sub

        Public ReadOnly Property currentDate As Date
            Get
                ' Today carries the local date with the time set to midnight, while currentTime
                ' below keeps the full local time of day.
                Return Today
            End Get
        End Property

        Public ReadOnly Property currentTime As Date
            Get
                Return Now
            End Get
        End Property

        ''' <summary>El valor guardado del parámetro; si no existe, el predeterminado.</summary>
        Public Function downloadParametro(parametro As Integer, Optional predeterminado As Object = Nothing) As Object
            ' Two round trips: the count decides whether a row exists, then the value is fetched.
            ' predeterminado is returned only when no row exists, not when the stored text is
            ' empty, and it is Nothing if the caller omits it.
            If spParametrosTA.spParametroIDCount(parametro) = 0 Then Return predeterminado
            Return spParametrosTA.spParametroID(parametro)
        End Function

        ''' <summary>
        ''' Inserts when the parameter has no row and otherwise updates it, so calling twice with
        ''' the same number leaves a single row. The value is always written through CStr; for
        ''' example, 5 is stored as "5", so readers must convert what downloadParametro returns.
        ''' </summary>
        Public Sub changeParametro(parametro As Integer, valor As Object)
            If spParametrosTA.spParametroIDCount(parametro) = 0 Then
                spParametrosTA.Insert(parametro, CStr(valor))
            Else
                spParametrosTA.spActualizarParametro(CStr(valor), parametro)
            End If
        End Sub

        ''' <summary>Carga las autorizaciones de ese empleado en curAutorizacionesTable.</summary>
        Public WriteOnly Property empleadoAutorizaciones As Integer
            Set(empleadoID As Integer)
                ' Each assignment replaces the whole table with the authorizations of the given
                ' employee; the previous employee's rows are not merged in.
                curAutorizacionesTable = spAutorizacionesTA.spAutorizacionesEmpleadoID(empleadoID)
            End Set
        End Property

        ''' <summary>El gerente puede todo; los demás, las funciones de sus autorizaciones.</summary>
        Public Function estaAutorizado(funcion As Funciones, cargo As Integer) As Boolean
            ' A manager passes without the table being consulted. For any other cargo, the result
            ' is True only when a loaded row has exactly this Funcion; an empty table gives False.
            ' cargo comes from the caller and is not checked against the employee whose
            ' authorizations are loaded.
            If cargo = RecursoRol.Gerente Then Return True
            Return curAutorizacionesTable.Any(Function(fila) fila.Funcion = funcion)
        End Function

        ''' <summary>El próximo número del contador (una oficina, las cuentas, las solicitudes...).</summary>
        Public Function retrieveNextIndex(indice As IndexesID) As Long
            ' Passes the counter to spIndiceSiguiente and returns its value unchanged; this class
            ' caches nothing, so each call queries the database again.
            Return spIndicesTA.spIndiceSiguiente(indice)
        End Function

        Public Function spClienteIDCount(clienteID As Integer) As Integer
            ' Delegates to the adapter; a nonzero count means a client with that ID exists.
            Return spClientesTA.spClienteIDCount(clienteID)
        End Function

        Public Function retrieveEmpleadoRow(empleadoID As Integer) As RecursosHDS.spEmpleadosRow
            ' FirstOrDefault returns Nothing when no employee has that ID, so callers must check
            ' the result before reading its columns.
            Return spEmpleadosTA.spEmpleadoID(empleadoID).FirstOrDefault()
        End Function

    End Class

End Namespace
