Imports CoreDB
Imports coreTypes

''' <summary>
''' Las cuotas de un préstamo en la pestaña de préstamos: su lista con moras, seguros y gastos,
''' los saldos, los cobros (completos y parciales), las moras por días de atraso y un cambio al
''' préstamo con la exportación de sus cuotas.
''' </summary>
Public Class CobrosTests

    ''' <summary>
    ''' All helpers and assertions look up this loan ID, and the annotation file is named after it.
    ''' </summary>
    Private Const prestamoID As String = "C-0001"

    ' Un préstamo de 12 cuotas de 1,100.00 (1,000.00 de capital): la primera venció hace 30 días,
    ' las demás vencen mes a mes desde hoy. Mora del 10 % mensual sin días de gracia, un seguro de
    ' 50.00 en la cuota 1 y un gasto de 200.00. Se muestra como lo deja un clic en la lista.
    Private Function prepararPrestamo() As GarveLin.frmPresTent
        Dim PTent As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Dim oLoans As ProBase.loanDocuments = PTent.oLoans
        Dim oClientes As New ClientesDS.spClientesDataTable
        Dim oCliente As ClientesDS.spClientesRow = oClientes.NewspClientesRow()
        oCliente.Nombres = "Rosa" : oCliente.Apellidos = "Díaz"
        oClientes.AddspClientesRow(oCliente)
        oLoans.spClientesTA.Update(oCliente)
        ' The client ID is taken from the first client found by the name "Rosa", because the
        ' inserted row is read back from the database.
        Dim clienteID As Integer = oLoans.spClientesTA.spClientesBuscarNombres("Rosa")(0).ClienteID
        Dim hoy As Date = oLoans.currentDate

        Dim oPrestamos As New prestamosDS.spPrestamosDataTable
        Dim p As prestamosDS.spPrestamosRow = oPrestamos.NewspPrestamosRow()
        p.PrestamoID = prestamoID : p.ClienteID = clienteID : p.Moneda = "es-DO"
        ' 12 cuotas of 1,000 capital make the 12,000 lent; 12 × 1,100 gives the 13,200 expected at
        ' the end.
        p.MontoPrestamo = 12000 : p.MontoAprobado = 12000 : p.MontoPorPagos = 1100 : p.MontoEstimadoAlTermino = 13200
        p.CantidadDeCuotas = 12 : p.Interes = 10 : p.Termino = 12 : p.FrecuenciaDePagos = FrecuenciaDePagos.mensual
        ' Dated a month before cuota 1 falls due, so cuota 1 covers the loan's first month.
        p.Fecha = hoy.AddDays(-30).AddMonths(-1) : p.FechaInicioDeIncurrimiento = p.Fecha
        p.PorcentajeMoratorio = 10 : p.FrecuenciaMoratoria = 0
        p.Estado = estadoDePrestamo.atrasado : p.Etapa = etapaDePrestamo.Activo : p.EmpleadoID = 1 : p.DirectorID = 1
        oPrestamos.AddspPrestamosRow(p)
        oLoans.spPrestamosTA.Update(p)
        Dim oCuotas As New prestamosDS.spCuotasDataTable
        For n As Integer = 1 To 12
            Dim c As prestamosDS.spCuotasRow = oCuotas.NewspCuotasRow()
            c.PrestamoID = prestamoID : c.Numero = n : c.TipoDeCuota = TipoDeCuota.Cuota
            ' Cuota 1 fell due 30 days ago; cuota n for n ≥ 2 falls due n-1 months after hoy.
            c.Fecha = If(n = 1, hoy.AddDays(-30), hoy.AddMonths(n - 1)) : c.FechaInicio = c.Fecha.AddMonths(-1)
            c.Monto = 1100 : c.Principal = 1000 : c.Interes = 100
            oCuotas.AddspCuotasRow(c)
        Next
        oLoans.spCuotasTA.Update(oCuotas)
        agregarSeguro(oLoans, 1, hoy.AddDays(-30))
        ' The 200.00 legal cost is dated ten days ago.
        oLoans.costosLegales(prestamoID, 200, hoy.AddDays(-10), 0)

        Dim lc As GarveLin.LoanControl = PTent.ManageLoan
        Prueba.mostrarPrestamos(lc, clienteID)
        Prueba.mensajes.Clear()
        ' Every form is refused while the cuotas load, and the assertion below requires that
        ' loading left no message.
        Using Prueba.contestar(Function(oForm) False)
            lc.distributeCuotas(p)
        End Using
        Assert.Empty(Prueba.mensajes)
        Return PTent
    End Function

    ' Un seguro de 50.00 en esa cuota.
    Private Sub agregarSeguro(oLoans As ProBase.loanDocuments, numero As Integer, vence As Date)
        Dim oSeguros As New segurosDS.spSegurosPagosDataTable
        Dim s As segurosDS.spSegurosPagosRow = oSeguros.NewspSegurosPagosRow()
        s.PrestamoID = prestamoID : s.Numero = numero : s.TipoDeCuota = TipoDeCobro.Seguro : s.Fecha = vence : s.Monto = 50
        oSeguros.AddspSegurosPagosRow(s)
        oLoans.spSegurosPagosTA.Update(oSeguros)
    End Sub

    ' Un clic en un botón o menú, contestando las ventanas que abre.
    Private Sub clic(oItem As Object, responder As Func(Of Form, Boolean))
        Prueba.mensajes.Clear()
        Using Prueba.contestar(responder)
            oItem.PerformClick()
            ' Messages are pumped three times with 50 ms pauses, so queued work such as the
            ' BeginInvoke in cobrar runs inside contestar.
            For i As Integer = 1 To 3
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Next
        End Using
    End Sub

    ' Cobra ese monto desde Préstamo ▸ Registrar Pago, o desde el menú dado.
    Private Sub cobrar(PTent As GarveLin.frmPresTent, monto As String, Optional descuento As String = "0", Optional oMenu As ToolStripMenuItem = Nothing)
        ' With no menu given, Préstamo ▸ Registrar Pago (CobrarToolStripMenuItem) is used.
        clic(If(oMenu, PTent.ManageLoan.CobrarToolStripMenuItem),
             Function(oForm)
                 Dim oCobros As CoreBase.frmCobros = TryCast(oForm, CoreBase.frmCobros)
                 If oCobros Is Nothing Then Return False
                 ' Printing is turned off so that the collection does not also print a receipt.
                 oCobros.chkImprimir.Checked = False
                 oCobros.txtMonto.Text = monto
                 oCobros.txtDescuento.Text = descuento
                 ' Después de contestar: un aviso del cobro lo cierra el contestador.
                 oCobros.BeginInvoke(Sub()
                                         oCobros.btnCobrar.PerformClick()
                                         oCobros.Close()
                                     End Sub)
                 Return True
             End Function)
    End Sub

    Private Function celda(PTent As GarveLin.frmPresTent, fila As Integer, columna As ColumnHeader) As String
        Return PTent.ManageLoan.ListCuotas.Items(fila).SubItems(columna.Index).Text
    End Function

    Private Function prestamo(PTent As GarveLin.frmPresTent) As prestamosDS.spPrestamosRow
        Return PTent.oLoans.spPrestamosTA.spPrestamoID(prestamoID)(0)
    End Function

    Private Function estadoDe(PTent As GarveLin.frmPresTent, pagoID As String) As Short
        ' pagoID is the text of a list row, which CLng turns into the payment ID; if no row has
        ' that ID, FindByPagoID returns Nothing and reading Estado throws.
        Return PTent.oLoans.spPagosViewTA.spPagosViewPrestamoIDNotEstados(prestamoID, -1, -1).FindByPagoID(CLng(pagoID)).Estado
    End Function

    <Fact>
    Public Sub LasCuotasMuestranMoraPorDiasDeAtrasoSeguroYGastoConSusSaldos()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim lc As GarveLin.LoanControl = PTent.ManageLoan
            ' 30 días de atraso al 10 % mensual sobre 1,100.00: una mora de 110.00.
            Dim oMora = New cobrosDSTableAdapters.spMorasTableAdapter().spMorasPrestamoID(prestamoID).Single()
            Assert.Equal(1, oMora.Numero)
            ' 10 % of 1,100.00 is 110.00 for the 30 days of delay.
            Assert.Equal(110D, oMora.Monto)
            ' With both dates three days back, the calculation returns 0.
            Assert.Equal(0D, PTent.oLoans.calcularMoraDeCuota(prestamo(PTent), 1100, PTent.oLoans.currentDate.AddDays(-3), PTent.oLoans.currentDate.AddDays(-3)))

            ' 13 rows: the 12 cuotas plus one row for the legal cost.
            Assert.Equal(13, lc.ListCuotas.Items.Count)
            Assert.Equal(FormatCurrency(110), celda(PTent, 0, lc.listCuotaMoras))
            Assert.Equal(FormatCurrency(50), celda(PTent, 0, lc.listCuotaSeguro))
            ' 1,260 = 1,100 cuota + 110 mora + 50 seguro.
            Assert.Equal(FormatCurrency(1260), celda(PTent, 0, lc.listCuotaTotal))
            ' The legal cost is the last row, with its own number "GC-0" and its 200.00 as total.
            Assert.Equal("GC-0", celda(PTent, 12, lc.listCuotaNumero))
            Assert.Equal(FormatCurrency(200), celda(PTent, 12, lc.listCuotaTotal))
            Assert.Equal(16, lc.ListCuotas.Items(12).SubItems.Count)
            ' La cuota vencida sin pagar sale en rojo, no en el gris de lo desactivado.
            Assert.Equal(Drawing.Color.Red, lc.ListCuotas.Items(0).ForeColor)

            Assert.Equal("1", lc.lblAtrassadoCantidadCuotas.Text)
            ' Only cuota 1 is overdue, so 1 cuota and 1,000 of capital are behind.
            Assert.Equal(FormatCurrency(1000), lc.lblAtrassadoCapital.Text)
            Assert.Equal(FormatCurrency(12000), lc.lblCapitalPrestado.Text)
            ' Nothing has been paid, so the pending capital equals the capital lent.
            Assert.Equal(FormatCurrency(12000), lc.lblCapitalPendiente.Text)
            Assert.Equal(12000D, PTent.oSaldos.rCapitalPrestado)
        Finally
            PTent.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UnCobroPagaMoraSeguroGastoYCuotaEnOrdenConSuRecibo()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim lc As GarveLin.LoanControl = PTent.ManageLoan
            ' The first cell of row 0 holds the ID that estadoDe looks up.
            Dim cuota1 As String = lc.ListCuotas.Items(0).Text
            ' El seguro de la cuota 2, que vence el mes próximo, se cobra después de la cuota 1 vencida.
            agregarSeguro(PTent.oLoans, 2, PTent.oLoans.currentDate.AddMonths(1))
            ' 1,460 = 110 mora + 50 seguro + 200 cost + 1,100 cuota, exactly enough to leave the
            ' second seguro unpaid.
            cobrar(PTent, "1460")

            Assert.Equal(ProBase.loanDocuments.cargoSaldado, estadoDe(PTent, cuota1))
            Dim oAbonos = PTent.oLoans.spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoID)
            ' The charges are paid in this order: mora, seguro, cost, then the cuota.
            Assert.Equal({110D, 50D, 200D, 1100D}, oAbonos.Select(Function(a) a.Abono).ToArray())
            ' All four payments share one receipt, and that receipt holds the full 1,460.
            Assert.Equal(1, oAbonos.Select(Function(a) a.Recibo).Distinct().Count())
            Assert.Equal(1460D, PTent.oLoans.spRecibosTA.spReciboID(oAbonos(0).Recibo)(0).Monto)

            ' La lista y los saldos muestran el cobro.
            Assert.Equal(Drawing.Color.Green, lc.ListCuotas.Items(0).ForeColor)
            Assert.Equal(oAbonos(0).Recibo, celda(PTent, 0, lc.listRecibo))
            ' Monto cobrado counts only the cuota, 1,100, of which 1,000 is capital; mora, seguro
            ' and cost have their own labels.
            Assert.Equal(FormatCurrency(1100), lc.lblMontoCobrado.Text)
            Assert.Equal(FormatCurrency(1000), lc.lblCapitalCobrado.Text)
            Assert.Equal(FormatCurrency(110), lc.lblMorasCobradas.Text)
            Assert.Equal(FormatCurrency(50), lc.lblSegurosTotalCobrado.Text)
            Assert.Equal(FormatCurrency(200), lc.lblCostosLegalesCobrados.Text)
            Assert.Equal("1", lc.lblCuotasCobradas.Text)
            Assert.Equal("0", lc.lblAtrassadoCantidadCuotas.Text)
            ' 12,000 − 1,000 = 11,000 of capital still pending.
            Assert.Equal(FormatCurrency(11000), lc.lblCapitalPendiente.Text)
            Assert.Equal(1460D, prestamo(PTent).MontoCobrado)
        Finally
            PTent.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UnCobroParcialQuedaAbonadoYUnMontoCeroSeRechaza()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim lc As GarveLin.LoanControl = PTent.ManageLoan
            ' Con el préstamo elegido en la lista, Datos ▸ Exportar Datos ▸ Cobrar Cuotas y
            ' Préstamos ▸ Ingresar Pago abren su cobro.
            cobrar(PTent, "0", oMenu:=PTent.CobrarCuotasToolStripMenuItem)
            Assert.Contains(Prueba.mensajes, Function(m) m.Contains("mayor que cero"))
            Assert.Empty(PTent.oLoans.spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoID))

            ' 700.00: 110 a la mora, 50 al seguro, 200 al gasto y 340 abonados a la cuota 1.
            cobrar(PTent, "700", oMenu:=PTent.IngresarPagoToolStripMenuItem)
            Dim oAbono = PTent.oLoans.spAbonosTA.spAbonosCuotaIDEstado(CLng(lc.ListCuotas.Items(0).Text), estados.vigente).Single()
            Assert.Equal(340D, oAbono.Abono)
            Assert.Equal(700D, PTent.oLoans.spRecibosTA.spReciboID(oAbono.Recibo)(0).Monto)
            Assert.Equal(CShort(TipoDeCobro.abonoDeCuotas), oAbono.TipoDeAbono)
            ' A partial payment leaves the cuota pending; the list shows 340 paid and 760 = 1,100
            ' − 340 still owed.
            Assert.Equal(ProBase.loanDocuments.cargoPendiente, estadoDe(PTent, lc.ListCuotas.Items(0).Text))
            Assert.Equal("Ha abonado " & FormatCurrency(340), celda(PTent, 0, lc.listCuotaSaldada))
            Assert.Equal(FormatCurrency(760), celda(PTent, 0, lc.listCuotaMonto))
            Assert.Equal(FormatCurrency(340), lc.lblMontoCobrado.Text)
        Finally
            PTent.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UnGastoAbonadoYLosCargosSobreMoraSeguroYUltimaCuotaSeMuestranEnLaLista()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim lc As GarveLin.LoanControl = PTent.ManageLoan
            ' Lo abonado a la mora y después al gasto sale de lo pendiente, sin contarse dos veces:
            ' 50.00 a la mora de 110; luego 60 a la mora, 50 al seguro y 100 al gasto de 200.
            cobrar(PTent, "50")
            Assert.Contains("Pendiente = " & FormatCurrency(13510) & " ", lc.cuotasBox.Text)
            ' 210 = 60 to finish the mora + 50 to the seguro + 100 to the cost, leaving 13,510 −
            ' 210 = 13,300.
            cobrar(PTent, "210")
            Assert.Contains("Pendiente = " & FormatCurrency(13300) & " ", lc.cuotasBox.Text)

            ' Un impuesto sobre el seguro de la cuota 1, y después sobre su mora: la lista se
            ' llena entera y la cuota 1 lo muestra en su IVA.
            Dim oImpuestos As New cobrosDS.spImpuestosDataTable
            Dim oImpuesto As cobrosDS.spImpuestosRow = oImpuestos.NewspImpuestosRow()
            ' The tax is tied only to number 1 and has no CuotaID.
            oImpuesto.PrestamoID = prestamoID : oImpuesto.Numero = 1 : oImpuesto.TipoDeCuota = TipoDeCobro.Impuestos
            oImpuesto.Tipo = tipoDeImpuesto.ImpuestoSobreSeguro : oImpuesto.Fecha = PTent.oLoans.currentDate : oImpuesto.Monto = 5
            oImpuestos.AddspImpuestosRow(oImpuesto)
            Dim oImpuestosTA As New cobrosDSTableAdapters.spImpuestosTableAdapter()
            oImpuestosTA.Update(oImpuestos)
            For Each tipo As tipoDeImpuesto In {tipoDeImpuesto.ImpuestoSobreSeguro, tipoDeImpuesto.ImpuestoSobreMora}
                ' The loan's only tax is read back, retyped and saved, then the list is reloaded;
                ' each time cuota 1 must show 5.00 in its tax column.
                oImpuesto = oImpuestosTA.spImpuestosPrestamoID(prestamoID)(0)
                oImpuesto.Tipo = tipo
                oImpuestosTA.Update(oImpuesto)
                Using Prueba.contestar(Function(oForm) False)
                    lc.distributeCuotas(prestamo(PTent))
                End Using
                Assert.Equal(FormatCurrency(5), celda(PTent, 0, lc.listCuotaImpuesto))
            Next

            ' Una mora marcada 9999 va a la última cuota, también en su desglose.
            Dim oMoras As New cobrosDS.spMorasDataTable
            Dim oMora As cobrosDS.spMorasRow = oMoras.NewspMorasRow()
            ' Numero 9999 refers to no existing cuota; the list puts this 30.00 mora on row 11,
            ' the last cuota.
            oMora.PrestamoID = prestamoID : oMora.Numero = 9999 : oMora.TipoDeCuota = TipoDeCobro.Mora
            oMora.Fecha = PTent.oLoans.currentDate : oMora.Monto = 30
            oMoras.AddspMorasRow(oMora)
            Dim oMorasTA As New cobrosDSTableAdapters.spMorasTableAdapter()
            oMorasTA.Update(oMoras)
            Using Prueba.contestar(Function(oForm) False)
                lc.distributeCuotas(prestamo(PTent))
            End Using
            Assert.Equal(FormatCurrency(30), celda(PTent, 11, lc.listCuotaMoras))
            ' The mora's ID also appears as moraCuotaID in entry 12 of oMorasViews.
            Assert.Equal(oMorasTA.spMorasPrestamoID(prestamoID).Single(Function(m) m.Numero = 9999).MoraID, lc.oMorasViews(12).moraCuotaID)
        Finally
            PTent.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AgregarCuotasAlargaLasCuotasYSeExportanEnCSV()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim lc As GarveLin.LoanControl = PTent.ManageLoan
            ' The latest due date before the change, used to check the two added cuotas.
            Dim ultima As Date = PTent.oLoans.spCuotasTA.spCuotasPrestamoID(prestamoID).Max(Function(c) c.Fecha)
            clic(lc.AgregarCuotasToolStripMenuItem,
                 Function(oForm)
                     Dim oInput As CoreBase.frmInput = TryCast(oForm, CoreBase.frmInput)
                     If oInput Is Nothing Then Return False
                     oInput.txtMonto.Text = "2"
                     oInput.btnAceptar.PerformClick()
                     Return True
                 End Function)

            ' 12 + 2 = 14 cuotas, and 15 rows with the legal cost; row 13, cuota 14, falls due two
            ' months after the old last date.
            Assert.Equal(14, prestamo(PTent).CantidadDeCuotas)
            Assert.Equal(15, lc.ListCuotas.Items.Count)
            Assert.Equal("14", celda(PTent, 13, lc.listCuotaNumero))
            Assert.Equal(Config.curConf.shortFecha(ultima.AddMonths(2)), celda(PTent, 13, lc.listCuotaVence))
            Assert.Contains("Se agregaron 2 cuota(s)", IO.File.ReadAllText(IO.Path.Combine(Config.curConf.dataDir, "Anotaciones", prestamoID & ".txt")))

            ' Every form opened by the export is refused, and exactly one file must land in
            ' Exportaciones.
            clic(lc.ExportarDatosAExcelToolStripMenuItem, Function(oForm) False)
            Dim lineas() As String = IO.File.ReadAllLines(IO.Directory.GetFiles(IO.Path.Combine(Config.curConf.dataDir, "Exportaciones")).Single())
            Assert.Equal(16, lineas.Length)
            Assert.StartsWith("""", lineas(0))
            Assert.Contains("""14""", lineas(14))
        Finally
            PTent.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UnaMoraAgregadaPorElMenuSeMuestraYSuDescuentoLaSalda()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim lc As GarveLin.LoanControl = PTent.ManageLoan
            ' La mora de hoy ya se debe: entra en el balance (12,000 + 100 + 50 + 200 + 110).
            Assert.Equal(FormatCurrency(12460), lc.lblBalanceCorriente.Text)
            ' The responder adds 25.00 to cuota 1 and returns False after clicking.
            clic(lc.AgregarMorasToolStripMenuItem,
                 Function(oForm)
                     Dim oMoras As CoreBase.frmAgregarMoras = TryCast(oForm, CoreBase.frmAgregarMoras)
                     If oMoras Is Nothing Then Return False
                     oMoras.ListCuotas.Items(0).Selected = True
                     oMoras.txtMonto.Text = "25"
                     oMoras.btnAgregar.PerformClick()
                     Return False
                 End Function)
            ' 110 + 25 = 135 of mora on cuota 1, and the balance rises from 12,460 to 12,485.
            Assert.Equal(FormatCurrency(135), celda(PTent, 0, lc.listCuotaMoras))
            Assert.Equal(FormatCurrency(135), lc.lblAtrassadoMoras.Text)
            Assert.Equal(FormatCurrency(12485), lc.lblBalanceCorriente.Text)

            ' Moras ▸ Modificar Moras descuenta hasta todas las moras pendientes (frmPresTent.descontarMoras).
            Dim descontar = Function(monto As String) Function(oForm As Form)
                                                          Dim oInput As CoreBase.frmInput = TryCast(oForm, CoreBase.frmInput)
                                                          If oInput Is Nothing Then Return False
                                                          oInput.txtMonto.Text = monto
                                                          oInput.btnAceptar.PerformClick()
                                                          Return True
                                                      End Function
            ' 136 is more than the 135 of pending moras, so it is refused with a message.
            clic(lc.ModificarMorasToolStripMenuItem, descontar("136"))
            Assert.Contains(Prueba.mensajes, Function(m) m.Contains("no pasar de " & FormatCurrency(135)))
            clic(lc.ModificarMorasToolStripMenuItem, descontar("135"))
            Dim oMorasDB = New cobrosDSTableAdapters.spMorasTableAdapter().spMorasPrestamoID(prestamoID)
            ' A 135 discount settles every mora, and the discounts add up to 135.
            Assert.All(oMorasDB, Sub(m) Assert.Equal(ProBase.loanDocuments.cargoSaldado, m.Estado))
            Assert.Equal(135D, oMorasDB.Sum(Function(m) m.Descuento))
            Dim oSaldos As New loanBase.Saldos
            ' The balance is computed again on its own, away from the form's labels.
            PTent.oLoans.oLoans.calcularSaldo(prestamo(PTent), PTent.oLoans.currentDate, False, True, oSaldos, False)
            ' 12,485 − 135 = 12,350; nothing counts as mora collected, since it was discounted.
            Assert.Equal(12350D, oSaldos.curBalance)
            Assert.Equal(0D, oSaldos.rMorasCobradas)
        Finally
            PTent.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ConConfirmarCobrosUnCobroSinConfirmarNoSeRegistraYElDescuentoPagaLaMora()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            ' With this parameter on, a collection asks for confirmation; the cobrar responder
            ' refuses every form other than frmCobros.
            PTent.oLoans.changeParametro(parametroID.Confirmar_Cobros_Por_Mensaje, True)
            ' El contestador cierra la pregunta sin decir que sí.
            cobrar(PTent, "1350", "110")
            Assert.Contains(Prueba.mensajes, Function(m) m.StartsWith("¿Desea cobrar " & FormatCurrency(1350) & " con un descuento en moras de " & FormatCurrency(110)))
            Assert.Empty(PTent.oLoans.spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoID))

            PTent.oLoans.changeParametro(parametroID.Confirmar_Cobros_Por_Mensaje, False)
            ' 1,350 = 50 seguro + 200 cost + 1,100 cuota, and the 110 discount settles the mora.
            cobrar(PTent, "1350", "110")
            Dim oAbonos = PTent.oLoans.spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoID)
            Assert.Equal({50D, 200D, 1100D}, oAbonos.Select(Function(a) a.Abono).ToArray())
            Dim oMora = New cobrosDSTableAdapters.spMorasTableAdapter().spMorasPrestamoID(prestamoID).Single()
            Assert.Equal(ProBase.loanDocuments.cargoSaldado, oMora.Estado)
            Assert.Equal(110D, oMora.Descuento)
            Assert.Equal(Drawing.Color.Green, PTent.ManageLoan.ListCuotas.Items(0).ForeColor)
            ' Lo descontado no se cuenta como cobrado: la cuota y el seguro.
            Assert.Equal(FormatCurrency(1150), celda(PTent, 0, PTent.ManageLoan.listCuotaCobrado))
        Finally
            PTent.Dispose()
        End Try
    End Sub

End Class
