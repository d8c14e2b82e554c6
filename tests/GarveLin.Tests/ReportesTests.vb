Imports Config
Imports CoreDB

''' <summary>
''' Los menús Informes y Reportes de la ventana principal: cada familia de informes, pedida con
''' sus ventanas como lo hace el usuario, escribe en la carpeta Informes las cifras de las filas
''' que la prueba puso en la base de datos; cancelar una ventana no escribe nada.
''' </summary>
Public Class ReportesTests

    ''' <summary>
    ''' Un préstamo de 1,000 con dos cuotas vencidas de 600 (500 de capital y 100 de interés) de
    ''' la cliente Rosa Díaz, y un cobro de 600 por el camino de cobros del programa, que salda la
    ''' primera.
    ''' </summary>
    Private Function prestamoConUnCobro(oPT As GarveLin.frmPresTent) As prestamosDS.spPrestamosRow
        Dim oLoans As ProBase.loanDocuments = oPT.oLoans
        Dim hoy As Date = oLoans.currentDate

        Dim oPrestamos As New prestamosDS.spPrestamosDataTable
        Dim oPrestamo As prestamosDS.spPrestamosRow = oPrestamos.NewspPrestamosRow()
        oPrestamo.PrestamoID = "P-1"
        oPrestamo.ClienteID = Prueba.nuevoCliente(oLoans, "Rosa", "Díaz")
        oPrestamo.EmpleadoID = curConf.curEmpleadoID
        oPrestamo.MontoPrestamo = 1000D
        oPrestamo.CantidadDeCuotas = 2
        oPrestamo.Fecha = hoy.AddDays(-40)
        oPrestamo.FechaInicioDeIncurrimiento = oPrestamo.Fecha
        oPrestamos.AddspPrestamosRow(oPrestamo)
        oLoans.spPrestamosTA.Update(oPrestamos)

        Dim oCuotas As New prestamosDS.spCuotasDataTable
        For numero As Integer = 1 To 2
            Dim oCuota As prestamosDS.spCuotasRow = oCuotas.NewspCuotasRow()
            oCuota.PrestamoID = "P-1"
            oCuota.Numero = numero
            oCuota.Fecha = hoy.AddDays(If(numero = 1, -20, -5))
            oCuota.Monto = 600D
            oCuota.Principal = 500D
            oCuota.Interes = 100D
            oCuotas.AddspCuotasRow(oCuota)
        Next
        oLoans.spCuotasTA.Update(oCuotas)

        oPrestamo = oLoans.spPrestamosTA.spPrestamoID("P-1")(0)
        oLoans.registrarCobro(oPrestamo, 600D, 0D, curConf.curEmpleadoID, oLoans.currentTime)
        Return oPrestamo
    End Function

    ''' <summary>
    ''' Como Prueba.contestar, pero vuelve a atender una ventana que se muestra otra vez: los informes
    ''' muestran el mismo calendario para Desde y para Hasta.
    ''' </summary>
    Private Function contestar(responder As Func(Of Form, Boolean)) As IDisposable
        Return New Contestador(responder)
    End Function

    Private Class Contestador
        Implements IDisposable

        Private WithEvents oTimer As New Timer With {.Interval = 100}
        Private responder As Func(Of Form, Boolean)
        Private atendidas As New HashSet(Of Form)

        Public Sub New(responder As Func(Of Form, Boolean))
            Me.responder = responder
            oTimer.Start()
        End Sub

        Private Sub oTimer_Tick(sender As Object, e As EventArgs) Handles oTimer.Tick
            For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not oForm.Modal OrElse Not oForm.Visible OrElse atendidas.Contains(oForm) Then Continue For
                atendidas.Add(oForm)
                ' Al esconderse queda lista para atenderla otra vez si se vuelve a mostrar.
                AddHandler oForm.VisibleChanged, Sub() If Not oForm.Visible Then atendidas.Remove(oForm)
                If oForm.GetType().Name.Contains("MessageBox") OrElse Not responder(oForm) Then oForm.Close()
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            oTimer.Stop()
            oTimer.Dispose()
        End Sub

    End Class

    ''' <summary>Contesta los calendarios con la fecha que marcan (en dibujados, si se da, cada mes como se ve) y las listas con su primera fila.</summary>
    Private Function aceptarTodo(Optional dibujados As List(Of Drawing.Bitmap) = Nothing) As IDisposable
        Return contestar(Function(oForm)
                                    If TypeOf oForm Is CoreBase.frmCalendar Then
                                        Dim oCalendario As CoreBase.frmCalendar = CType(oForm, CoreBase.frmCalendar)
                                        If dibujados IsNot Nothing Then
                                            dibujados.Add(New Drawing.Bitmap(oCalendario.calMes.Width, oCalendario.calMes.Height))
                                            oCalendario.calMes.DrawToBitmap(dibujados.Last(), oCalendario.calMes.ClientRectangle)
                                        End If
                                        oCalendario.btnAceptar.PerformClick()
                                    ElseIf TypeOf oForm Is CoreBase.frmItemList Then
                                        CType(oForm, CoreBase.frmItemList).btnAceptar.PerformClick()
                                    Else
                                        Return False
                                    End If
                                    Return True
                                End Function)
    End Function

    ''' <summary>Cierra la ventana principal y la de acceso, para que ninguna quede al finalizador.</summary>
    Private Sub cerrar(oPT As GarveLin.frmPresTent)
        Dim oLogin As Form = oPT.oLogin
        oPT.Dispose()
        If oLogin IsNot Nothing Then oLogin.Dispose()
    End Sub

    Private Function carpetaDeInformes() As String
        Return IO.Path.Combine(curConf.dataDir, "Informes")
    End Function

    ''' <summary>El texto del único informe que empieza con ese nombre.</summary>
    Private Function informe(nombre As String) As String
        Dim archivos() As String = IO.Directory.GetFiles(carpetaDeInformes(), nombre & "_2*")
        Assert.Single(archivos)
        Return IO.File.ReadAllText(archivos(0))
    End Function

    ''' <summary>Las celdas de la línea del informe de texto que empieza con ese texto.</summary>
    Private Function linea(texto As String, comienzo As String) As String()
        Dim renglon As String = texto.Split({vbCrLf, vbLf}, StringSplitOptions.None).First(Function(r) r.StartsWith(comienzo))
        Return renglon.Split({"  "}, StringSplitOptions.RemoveEmptyEntries).Select(Function(c) c.Trim).ToArray()
    End Function

    <Fact>
    Public Sub LosInformesDeCobrosYDesglosesSalenDeLaBaseDeDatos()
        Dim oPT As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Try
            prestamoConUnCobro(oPT)
            Dim calendarios As New List(Of Drawing.Bitmap)
            Using aceptarTodo(calendarios)
                ' Informes > Informe para Cobros Hasta: calendario (hoy) y empleado (la gerente: todos).
                oPT.InformeParaCobrosHastaToolStripMenuItem.PerformClick()
                ' Reportes > Cobrados por Empleado: Desde y Hasta hoy.
                oPT.CobradosPorEmpleadoToolStripMenuItem.PerformClick()
                ' Reportes > Desglose de Préstamos > Saldos Corrientes, y Desgloses Excel > Saldos Corrientes.
                oPT.SaldosCorrientesToolStripMenuItem.PerformClick()
                oPT.SaldosCorrientesToolStripMenuItem1.PerformClick()
            End Using
            ' Cada calendario dibuja los días del mes: letra oscura entre el encabezado y la línea de hoy.
            Assert.Equal(3, calendarios.Count)
            For Each oMes As Drawing.Bitmap In calendarios
                Dim oscuros As Integer = (From y In Enumerable.Range(oMes.Height * 3 \ 10, oMes.Height * 4 \ 10) From x In Enumerable.Range(0, oMes.Width)
                                          Let c As Drawing.Color = oMes.GetPixel(x, y) Where Math.Max(c.R, Math.Max(c.G, c.B)) < 100).Count()
                Assert.True(oscuros > 100, "píxeles oscuros: " & oscuros)
            Next

            ' Queda pendiente la segunda cuota, entera.
            Dim pendientes As String = informe("Informe_De_Cobros_Hasta")
            Assert.Equal({"Rosa Díaz", "P-1", "2", "Cuota"}, linea(pendientes, "Rosa Díaz").Take(4))
            Assert.Equal({"600.00", "0.00", "600.00"}, linea(pendientes, "Rosa Díaz").Skip(6))
            Assert.Contains("Cargos pendientes: 1", pendientes)

            ' El cobro de 600 de la sesión: 500 de capital y 100 de interés.
            Dim cobrados As String = informe("Cobrados_Por_Empleado")
            Dim fila() As String = linea(cobrados, "Ana Pérez")
            Assert.Equal({"1", "500.00", "100.00"}, fila.Skip(1).Take(3))
            Assert.Equal("600.00", fila.Last())
            Assert.Contains("Ingresos (total menos capital): 100.00", cobrados)

            ' El préstamo a hoy: 1,200 en cuotas, 600 cobrados, 600 de saldo, todo vencido.
            Dim alCorte() As String = linea(informe("Desglose_De_Prestamos_Al_Corte"), "P-1")
            Assert.Equal({"1,000.00", "1,200.00", "600.00", "600.00", "600.00", "600.00", "1"}, alCorte.Skip(4))
            Dim csv() As String = IO.File.ReadAllLines(IO.Directory.GetFiles(carpetaDeInformes(), "Saldos_Corrientes_*.csv").Single())
            Assert.Equal("PrestamoID,Cliente,Cedula,EtapaNombre,MontoPrestamo,Cargos,Cobrado,Saldo,Vencido", csv(0))
            Assert.Equal("P-1,Rosa Díaz,,Activo,1000.00,1200.00,600.00,600.00,600.00", csv(1))
        Finally
            cerrar(oPT)
        End Try
    End Sub

    <Fact>
    Public Sub ElHistorialDeCreditoCuentaElAtrasoHastaHoyComoLasCuotasVencidas()
        Dim oPT As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Try
            ' Un préstamo con una cuota sin pagar vencida hace 5 días y otra desactivada (reacreditada) de hace 10.
            Dim oLoans As ProBase.loanDocuments = oPT.oLoans
            Dim oPrestamos As New prestamosDS.spPrestamosDataTable
            Dim oPrestamo As prestamosDS.spPrestamosRow = oPrestamos.NewspPrestamosRow()
            oPrestamo.PrestamoID = "P-2" : oPrestamo.ClienteID = Prueba.nuevoCliente(oLoans, "Rosa", "Díaz") : oPrestamo.EmpleadoID = curConf.curEmpleadoID
            oPrestamos.AddspPrestamosRow(oPrestamo)
            oLoans.spPrestamosTA.Update(oPrestamos)
            Dim oCuotas As New prestamosDS.spCuotasDataTable
            For Each dias As Integer In {5, 10}
                Dim oCuota As prestamosDS.spCuotasRow = oCuotas.NewspCuotasRow()
                oCuota.PrestamoID = "P-2" : oCuota.Numero = dias \ 5 : oCuota.Fecha = oLoans.currentDate.AddDays(-dias) : oCuota.Monto = 600D
                If dias = 10 Then oCuota.Estado = ProBase.loanDocuments.cargoDesactivado
                oCuotas.AddspCuotasRow(oCuota)
            Next
            oLoans.spCuotasTA.Update(oCuotas)
            Using aceptarTodo()
                oPT.InformeDeCuotasVencidasToolStripMenuItem.PerformClick()
                oPT.HistorialDeCréditoCortoToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal("5", linea(informe("Informe_De_Cuotas_Vencidas"), "Rosa Díaz")(5))
            Dim historial As String = informe("Historial_De_Credito_" & oPrestamo.ClienteID)
            Assert.Contains("Mayor atraso: 5 días", historial)
            Assert.Contains("Cuotas vencidas sin pagar: 1", historial)
        Finally
            cerrar(oPT)
        End Try
    End Sub

    <Fact>
    Public Sub LosBalancesDeCuentasCuentanSoloLasTransaccionesVigentesHastaLaFecha()
        Dim oPT As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Try
            prestamoConUnCobro(oPT)
            Dim oLoans As ProBase.loanDocuments = oPT.oLoans
            Dim hoy As Date = oLoans.currentDate
            Dim oCuentas As New CuentasDS.spCuentasDataTable
            Dim oCuenta As CuentasDS.spCuentasRow = oCuentas.NewspCuentasRow()
            oCuenta.CuentaID = "A-1"
            oCuenta.ClienteID = oLoans.spClientesTA.spClientes()(0).ClienteID
            oCuenta.TipoDeCuenta = coreTypes.TipoDeCuenta.Ahorros
            oCuenta.FechaCreada = hoy.AddDays(-10)
            oCuentas.Rows.Add(oCuenta)
            oLoans.spCuentasTA.Update(oCuentas)
            oLoans.spTransaccionesTA.spInsertarTransaccion("A-1", 500D, False, 0, 0, hoy.AddDays(-3), curConf.curEmpleadoID, coreTypes.TransaccionesEstado.Vigente)
            oLoans.spTransaccionesTA.spInsertarTransaccion("A-1", 120D, True, 0, 0, hoy.AddDays(-1), curConf.curEmpleadoID, coreTypes.TransaccionesEstado.Vigente)
            ' Un depósito anulado y uno de mañana no cuentan en el balance de hoy.
            oLoans.spTransaccionesTA.spInsertarTransaccion("A-1", 999D, False, 0, 0, hoy.AddDays(-2), curConf.curEmpleadoID, coreTypes.TransaccionesEstado.Anulado)
            oLoans.spTransaccionesTA.spInsertarTransaccion("A-1", 50D, False, 0, 0, hoy.AddDays(1), curConf.curEmpleadoID, coreTypes.TransaccionesEstado.Vigente)

            Using aceptarTodo()
                oPT.BalancesCorrietnesToolStripMenuItem.PerformClick()
            End Using
            Dim balances As String = informe("Balances_De_Cuentas")
            Assert.Equal({"A-1", "Rosa Díaz", "Ahorros", "1", "2"}, linea(balances, "A-1").Take(5))
            Assert.Equal("380.00", linea(balances, "A-1").Last())
            Assert.Contains("Balance total: 380.00", balances)
        Finally
            cerrar(oPT)
        End Try
    End Sub

    <Fact>
    Public Sub LaHojaDeSeguimientosPendientesListaLosPrestamosAtrasados()
        Dim oPT As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Try
            prestamoConUnCobro(oPT)
            Using contestar(Function(oForm) False)
                oPT.SegumientosPendientesToolStripMenuItem.PerformClick()
            End Using
            Dim hoja As String = IO.File.ReadAllText(IO.Directory.GetFiles(IO.Path.Combine(curConf.dataDir, "Seguimientos")).Single())
            Assert.Contains("P-1  Rosa Díaz", hoja)
            Assert.Contains("Cuotas atrasadas: 1", hoja)
        Finally
            cerrar(oPT)
        End Try
    End Sub

    <Fact>
    Public Sub CancelarUnaVentanaDelInformeNoEscribeNada()
        Dim oPT As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Try
            prestamoConUnCobro(oPT)
            ' Se acepta el primer calendario y se cancela el segundo; luego se cancela la lista de empleados
            ' y el código de sucursal.
            Dim calendarios As Integer = 0
            Using contestar(Function(oForm)
                                       If TypeOf oForm Is CoreBase.frmCalendar Then
                                           calendarios += 1
                                           Dim oCalendario As CoreBase.frmCalendar = CType(oForm, CoreBase.frmCalendar)
                                           If calendarios Mod 2 = 1 Or calendarios > 2 Then oCalendario.btnAceptar.PerformClick() Else oCalendario.btnCancelar.PerformClick()
                                           Return True
                                       End If
                                       Return False
                                   End Function)
                oPT.InformeDeCobrosPotencialesToolStripMenuItem.PerformClick()
                oPT.PorEncargadoToolStripMenuItem.PerformClick()
                oPT.PorSucursalToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal(4, calendarios)
            Assert.False(IO.Directory.Exists(carpetaDeInformes()) AndAlso IO.Directory.GetFiles(carpetaDeInformes()).Length > 0)
        Finally
            cerrar(oPT)
        End Try
    End Sub

End Class
