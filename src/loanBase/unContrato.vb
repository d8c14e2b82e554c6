Imports CoreDB
Imports coreTypes

Namespace Global.loanBase

    ''' <summary>Un contrato de préstamo con sus partes: el préstamo, su solicitud, el cliente, los garantes, el personal y el seguro.</summary>
    Public Class unContrato

        ''' <summary>
        ''' Supplies the table adapters that the second constructor and the two lookup helpers query
        ''' for the solicitud, clients, employees, tax and insurance.
        ''' </summary>
        Public oCoreData As CoreDB.coreData
        ''' <summary>
        ''' Holds the contract's own loan row. The second constructor imports a copy into it, so
        ''' edits made through the properties below never reach the caller's row.
        ''' </summary>
        Private curPrestamosTable As New prestamosDS.spPrestamosDataTable

        ''' <summary>
        ''' The cur* property setters write IDs into this row; assigning the public fields directly
        ''' skips that step and leaves the row's columns unchanged.
        ''' </summary>
        Public PrestamoRow As prestamosDS.spPrestamosRow
        Public SolicitudRow As prestamosDS.spSolicitudesRow
        Public ClienteRow As ClientesDS.spClientesRow
        Public GaranteRow As ClientesDS.spClientesRow
        Public GaranteSegundoRow As ClientesDS.spClientesRow
        Public NotarioRow As RecursosHDS.spEmpleadosRow
        Public PrimerTestigoRow As RecursosHDS.spEmpleadosRow
        Public SegundoTestigoRow As RecursosHDS.spEmpleadosRow
        Public EmpleadoRow As RecursosHDS.spEmpleadosRow
        Public EncargadoRow As RecursosHDS.spEmpleadosRow

        ''' <summary>
        ''' Both start False. The second constructor sets isPrestamoActivated to True and
        ''' isClienteActivated to whether the client row was found.
        ''' </summary>
        Public isClienteActivated As Boolean = False
        Public isPrestamoActivated As Boolean = False

        Public curSeguroRow As segurosDS.spSegurosRow
        ''' <summary>
        ''' The second constructor keeps these two flags opposite: a spSegurosPrestamoID row means
        ''' created and not new.
        ''' </summary>
        Public seguroCreado As Boolean = False
        Public esNuevoSeguro As Boolean = True

        ''' <summary>
        ''' These tax defaults stay unless the second constructor finds a spImpuestoPrestamos row,
        ''' which also sets implementarImpuesto to True.
        ''' </summary>
        Public curTipoDeImpuesto As tipoDeImpuesto = tipoDeImpuesto.Impuesto
        Public porcentajeImpuestos As Decimal = 0
        Public ImpuestosMontoMinimo As Decimal = 0
        Public implementarImpuesto As Boolean = False

        ''' <summary>Cómo se cobran los costos de cierre (columna TipoDeCargo del préstamo).</summary>
        Public modoCostoDeCierre As Short = 0
        ''' <summary>La forma de desembolso (TipoDeCobroID, columna CheckNumber) y su transacción.</summary>
        Public curTipoDeDesembolsoID As Integer = 0
        Public curDesembolsoTrans As String
        ''' <summary>
        ''' The second constructor copies this from the loan row's excluirDiasFestivos; the
        ''' new-contract constructor leaves it False.
        ''' </summary>
        Public excluirDiasFestivos As Boolean = False

        ''' <summary>Un contrato nuevo: un préstamo en blanco que se llena al gestionarlo.</summary>
        Public Sub New(coreData As CoreDB.coreData)
            oCoreData = coreData
            ' NewspPrestamosRow builds a row with the table's schema but does not add it to
            ' curPrestamosTable, so the row stays detached.
            PrestamoRow = curPrestamosTable.NewspPrestamosRow
        End Sub

        ''' <summary>
        ''' El contrato de un préstamo guardado, con sus partes leídas de la base de datos. PrestamoRow
        ''' es una copia de prestamoRow; los testigos que no se pasan se leen del préstamo.
        ''' </summary>
        Public Sub New(coreData As CoreDB.coreData, prestamoRow As prestamosDS.spPrestamosRow, testigoUno As RecursosHDS.spEmpleadosRow, testigoDos As RecursosHDS.spEmpleadosRow)
            oCoreData = coreData
            ' ImportRow copies both the values and the row state. The table is new and empty here,
            ' so the copy is always at index 0.
            curPrestamosTable.ImportRow(prestamoRow)
            Me.PrestamoRow = curPrestamosTable(0)
            isPrestamoActivated = True

            ' FirstOrDefault yields Nothing when no solicitud matches; later steps test
            ' SolicitudRow before using it.
            SolicitudRow = oCoreData.spSolicitudesTA.spSolicitudID(Me.PrestamoRow.SolicitudID).FirstOrDefault()
            ClienteRow = leerCliente(Me.PrestamoRow.ClienteID)
            isClienteActivated = ClienteRow IsNot Nothing
            ' Nullable columns are tested with IsNull first, because a typed-row accessor throws
            ' on DBNull.
            If Not Me.PrestamoRow.IsNull("GaranteID") Then GaranteRow = leerCliente(Me.PrestamoRow.GaranteID)
            Dim segundoGaranteID As Integer
            ' PrestamoGID holds the second garante's ClienteID as text, as written by
            ' curSegundoGaranteRow. Text that is not an integer leaves GaranteSegundoRow as
            ' Nothing.
            If Integer.TryParse(Me.PrestamoRow.PrestamoGID, segundoGaranteID) Then GaranteSegundoRow = leerCliente(segundoGaranteID)
            If SolicitudRow IsNot Nothing Then
                ' Going through the properties fills their backing fields, which otherwise stay
                ' Nothing when no solicitud exists.
                GaranteSolicitud = SolicitudRow.SolicitudGarante
                GaranteSegundoSolicitud = SolicitudRow.Transaccion
            End If

            ' An ID with no matching employee leaves the field as Nothing.
            EmpleadoRow = leerEmpleado(Me.PrestamoRow.EmpleadoID)
            EncargadoRow = leerEmpleado(Me.PrestamoRow.DirectorID)
            If Not Me.PrestamoRow.IsNull("NotarioID") Then NotarioRow = leerEmpleado(Me.PrestamoRow.NotarioID)
            ' A testigo passed in wins; only a Nothing argument falls back to the ID stored on the
            ' loan. These assignments go to the fields, so TestigoUnoID and TestigoDosID are not
            ' rewritten.
            PrimerTestigoRow = testigoUno
            If PrimerTestigoRow Is Nothing AndAlso Not Me.PrestamoRow.IsNull("TestigoUnoID") Then PrimerTestigoRow = leerEmpleado(Me.PrestamoRow.TestigoUnoID)
            SegundoTestigoRow = testigoDos
            If SegundoTestigoRow Is Nothing AndAlso Not Me.PrestamoRow.IsNull("TestigoDosID") Then SegundoTestigoRow = leerEmpleado(Me.PrestamoRow.TestigoDosID)

            ' The closing-cost mode and the disbursement type are copied only when their columns
            ' hold a value; otherwise the field defaults of 0 remain.
            If Not Me.PrestamoRow.IsNull("TipoDeCargo") Then modoCostoDeCierre = Me.PrestamoRow.TipoDeCargo
            If Not Me.PrestamoRow.IsNull("CheckNumber") Then curTipoDeDesembolsoID = Me.PrestamoRow.CheckNumber
            curDesembolsoTrans = Me.PrestamoRow.desembolsoTrans
            excluirDiasFestivos = Me.PrestamoRow.excluirDiasFestivos

            ' Only the first returned tax row is used. With none, the tax fields keep their
            ' defaults and implementarImpuesto stays False.
            Dim impuestoRow As prestamosDS.spImpuestoPrestamosRow = oCoreData.spImpuestoPrestamosTA.spImpuestoPID(Me.PrestamoRow.PrestamoID).FirstOrDefault()
            If impuestoRow IsNot Nothing Then
                curTipoDeImpuesto = CType(impuestoRow.TipoDeImpuesto, tipoDeImpuesto)
                porcentajeImpuestos = impuestoRow.ImpuestoPorcentaje
                ImpuestosMontoMinimo = impuestoRow.MontoMinimo
                implementarImpuesto = True
            End If

            ' The loan's first insurance row, if any, decides both seguro flags.
            curSeguroRow = oCoreData.spSegurosTA.spSegurosPrestamoID(Me.PrestamoRow.PrestamoID).FirstOrDefault()
            seguroCreado = curSeguroRow IsNot Nothing
            esNuevoSeguro = Not seguroCreado
        End Sub

        ''' <summary>
        ''' Returns the first client row with this ID, or Nothing when the query returns none.
        ''' </summary>
        Private Function leerCliente(clienteID As Integer) As ClientesDS.spClientesRow
            Return oCoreData.spClientesTA.spClienteID(clienteID).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Returns the first employee row with this ID, or Nothing when the query returns none.
        ''' </summary>
        Private Function leerEmpleado(empleadoID As Integer) As RecursosHDS.spEmpleadosRow
            Return oCoreData.spEmpleadosTA.spEmpleadoID(empleadoID).FirstOrDefault()
        End Function

#Region "Partes del contrato"

        ''' <summary>El código del préstamo; cambiarlo cambia el de PrestamoRow.</summary>
        Public Property curPrestamoID As String
            Get
                Return PrestamoRow.PrestamoID
            End Get
            Set(value As String)
                ' Writes straight into PrestamoRow, so this property and the loan code never
                ' differ.
                PrestamoRow.PrestamoID = value
            End Set
        End Property

        ''' <summary>La solicitud del préstamo; pone su SolicitudID en el préstamo.</summary>
        Public Property curSolicitudRow As prestamosDS.spSolicitudesRow
            Get
                Return SolicitudRow
            End Get
            Set(value As prestamosDS.spSolicitudesRow)
                SolicitudRow = value
                ' Assigning Nothing clears SolicitudRow but keeps the loan's previous SolicitudID.
                If value IsNot Nothing Then PrestamoRow.SolicitudID = value.SolicitudID
            End Set
        End Property

        ''' <summary>El cliente (deudor); pone su ClienteID en el préstamo y activa el cliente.</summary>
        Public Property curClienteRow As ClientesDS.spClientesRow
            Get
                Return ClienteRow
            End Get
            Set(value As ClientesDS.spClientesRow)
                ClienteRow = value
                ' The activation flag follows the row. Nothing deactivates the client, but the
                ' loan's ClienteID keeps its old value.
                isClienteActivated = value IsNot Nothing
                If value IsNot Nothing Then PrestamoRow.ClienteID = value.ClienteID
            End Set
        End Property

        ''' <summary>El garante (co-deudor); pone su ClienteID en GaranteID.</summary>
        Public Property curGaranteRow As ClientesDS.spClientesRow
            Get
                Return GaranteRow
            End Get
            Set(value As ClientesDS.spClientesRow)
                GaranteRow = value
                ' Unlike the client and testigo setters, Nothing here clears the column with
                ' DBNull, which the second constructor reads as no garante.
                If value Is Nothing Then
                    PrestamoRow("GaranteID") = DBNull.Value
                Else
                    PrestamoRow.GaranteID = value.ClienteID
                End If
            End Set
        End Property

        ''' <summary>El segundo garante; su ClienteID va como texto en PrestamoGID.</summary>
        Public Property curSegundoGaranteRow As ClientesDS.spClientesRow
            Get
                Return GaranteSegundoRow
            End Get
            Set(value As ClientesDS.spClientesRow)
                GaranteSegundoRow = value
                If value Is Nothing Then
                    PrestamoRow("PrestamoGID") = DBNull.Value
                Else
                    ' Stored as text; the second constructor parses it back with Integer.TryParse.
                    PrestamoRow.PrestamoGID = CStr(value.ClienteID)
                End If
            End Set
        End Property

        ''' <summary>El número de solicitud del garante (SolicitudGarante de la solicitud).</summary>
        Public Property GaranteSolicitud As String
            Get
                Return garanteSolicitudValor
            End Get
            Set(value As String)
                ' The value stays in the backing field even without a solicitud. It reaches
                ' SolicitudRow only if one is set at that moment, and setting curSolicitudRow
                ' later does not push it.
                garanteSolicitudValor = value
                If SolicitudRow IsNot Nothing Then SolicitudRow.SolicitudGarante = value
            End Set
        End Property
        Private garanteSolicitudValor As String

        ''' <summary>El número de solicitud del segundo garante (Transaccion de la solicitud).</summary>
        Public Property GaranteSegundoSolicitud As String
            Get
                Return garanteSegundoSolicitudValor
            End Get
            Set(value As String)
                garanteSegundoSolicitudValor = value
                ' The second garante's solicitud number lives in the solicitud's Transaccion
                ' column, the same column the second constructor reads it from.
                If SolicitudRow IsNot Nothing Then SolicitudRow.Transaccion = value
            End Set
        End Property
        Private garanteSegundoSolicitudValor As String

        ''' <summary>El notario del acto; pone su EmpleadoID en NotarioID.</summary>
        Public Property curNotario As RecursosHDS.spEmpleadosRow
            Get
                Return NotarioRow
            End Get
            Set(value As RecursosHDS.spEmpleadosRow)
                NotarioRow = value
                If value Is Nothing Then
                    ' Nothing clears NotarioID with DBNull, matching the IsNull test in the second
                    ' constructor.
                    PrestamoRow("NotarioID") = DBNull.Value
                Else
                    PrestamoRow.NotarioID = value.EmpleadoID
                End If
            End Set
        End Property

        ''' <summary>El primer testigo; pone su EmpleadoID en TestigoUnoID.</summary>
        Public Property curPrimerTestigo As RecursosHDS.spEmpleadosRow
            Get
                Return PrimerTestigoRow
            End Get
            Set(value As RecursosHDS.spEmpleadosRow)
                PrimerTestigoRow = value
                ' Nothing clears only the field. TestigoUnoID keeps its last value, so the second
                ' constructor would still read that testigo back.
                If value IsNot Nothing Then PrestamoRow.TestigoUnoID = value.EmpleadoID
            End Set
        End Property

        ''' <summary>El segundo testigo; pone su EmpleadoID en TestigoDosID.</summary>
        Public Property curSegundoTestigo As RecursosHDS.spEmpleadosRow
            Get
                Return SegundoTestigoRow
            End Get
            Set(value As RecursosHDS.spEmpleadosRow)
                SegundoTestigoRow = value
                ' As with the first testigo, Nothing leaves TestigoDosID untouched.
                If value IsNot Nothing Then PrestamoRow.TestigoDosID = value.EmpleadoID
            End Set
        End Property

        ''' <summary>El representante (cobrador) del préstamo; pone su EmpleadoID en el préstamo.</summary>
        Public Property curEmpleadoRow As RecursosHDS.spEmpleadosRow
            Get
                Return EmpleadoRow
            End Get
            Set(value As RecursosHDS.spEmpleadosRow)
                EmpleadoRow = value
                ' Nothing leaves the loan's EmpleadoID untouched.
                If value IsNot Nothing Then PrestamoRow.EmpleadoID = value.EmpleadoID
            End Set
        End Property

        ''' <summary>El encargado (director) del préstamo; pone su EmpleadoID en DirectorID.</summary>
        Public Property curEncargadoRow As RecursosHDS.spEmpleadosRow
            Get
                Return EncargadoRow
            End Get
            Set(value As RecursosHDS.spEmpleadosRow)
                EncargadoRow = value
                ' Nothing leaves the loan's DirectorID untouched.
                If value IsNot Nothing Then PrestamoRow.DirectorID = value.EmpleadoID
            End Set
        End Property

#End Region

    End Class

End Namespace
