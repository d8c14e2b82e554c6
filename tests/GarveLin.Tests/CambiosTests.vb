Imports CoreDB
Imports coreTypes

''' <summary>
''' Los cambios a un préstamo desde sus menús: fechas, término y tipo, estados con su anotación,
''' reacreditar con frmRefinanciar y el menú de cuotas (descontar capital, anular seguro).
''' </summary>
Public Class CambiosTests

    Private Const prestamoID As String = "X-0001"

    ' Seis cuotas de 1,100.00 (1,000.00 de capital) desde hoy y un seguro de 50.00 en la cuota 2, enfocado y mostrado.
    Private Function prepararPrestamo() As GarveLin.frmPresTent
        ' Each test builds its own session through Prueba.iniciarSesion, and PTent.oLoans supplies
        ' the table adapters used here to write rows straight to the database.
        Dim PTent As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Dim oLoans As ProBase.loanDocuments = PTent.oLoans
        ' Cuota dates are built from oLoans.currentDate, so they follow the application's date
        ' rather than the machine clock.
        Dim hoy As Date = oLoans.currentDate
        Dim oPrestamos As New prestamosDS.spPrestamosDataTable
        Dim p As prestamosDS.spPrestamosRow = oPrestamos.NewspPrestamosRow()
        p.PrestamoID = prestamoID : p.ClienteID = Prueba.nuevoCliente(oLoans, "Luis", "Gil") : p.Moneda = "es-DO"
        ' The numbers agree with each other: 6 cuotas of 1,000 capital add up to the 6,000 lent,
        ' and each 1,100 payment is 1,000 of capital plus 100 of interest.
        p.MontoPrestamo = 6000 : p.MontoAprobado = 6000 : p.MontoPorPagos = 1100 : p.CantidadDeCuotas = 6 : p.Interes = 10
        p.FrecuenciaDePagos = FrecuenciaDePagos.mensual : p.Incurrimiento = Incurrimiento.CapitalLineal
        ' The loan is dated a month before hoy, so cuota 1, which falls due hoy, covers exactly
        ' the first month after the loan date.
        p.Fecha = hoy.AddMonths(-1) : p.FechaInicioDeIncurrimiento = p.Fecha
        p.Estado = estadoDePrestamo.emitido : p.Etapa = etapaDePrestamo.Activo : p.EmpleadoID = 1 : p.DirectorID = 1
        oPrestamos.AddspPrestamosRow(p)
        ' Rows are built in a data table and then written with the adapter's Update; the loan goes
        ' in before its cuotas.
        oLoans.spPrestamosTA.Update(p)
        Dim oCuotas As New prestamosDS.spCuotasDataTable
        For n As Integer = 1 To 6
            Dim c As prestamosDS.spCuotasRow = oCuotas.NewspCuotasRow()
            c.PrestamoID = prestamoID : c.Numero = n : c.TipoDeCuota = TipoDeCuota.Cuota
            ' Cuota n falls due n-1 months after hoy: cuota 1 hoy and cuota 6 five months later,
            ' each starting a month before it falls due.
            c.Fecha = hoy.AddMonths(n - 1) : c.FechaInicio = c.Fecha.AddMonths(-1)
            c.Monto = 1100 : c.Principal = 1000 : c.Interes = 100
            oCuotas.AddspCuotasRow(c)
        Next
        oLoans.spCuotasTA.Update(oCuotas)
        Dim s As segurosDS.spSegurosPagosRow = New segurosDS.spSegurosPagosDataTable().NewspSegurosPagosRow()
        ' The seguro is numbered 2 and falls due a month after hoy, the same day as cuota 2, so it
        ' is shown in the row of cuota 2.
        s.PrestamoID = prestamoID : s.Numero = 2 : s.TipoDeCuota = TipoDeCobro.Seguro : s.Fecha = hoy.AddMonths(1) : s.Monto = 50
        ' The row is first attached to its table, which puts it in the Added state, so that Update
        ' inserts it.
        s.Table.Rows.Add(s)
        oLoans.spSegurosPagosTA.Update(s)
        Dim lc As GarveLin.LoanControl = PTent.ManageLoan
        ' The client's loans are listed first; distributeCuotas then fills ListCuotas, so the
        ' cuota menus act on this loan.
        Prueba.mostrarPrestamos(lc, p.ClienteID)
        lc.distributeCuotas(p)
        Return PTent
    End Function

    ' Un clic en el menú; el calendario elige la fecha y frmInput recibe el texto.
    Private Sub clic(oItem As ToolStripItem, Optional fecha As Date = Nothing, Optional texto As String = Nothing, Optional responder As Func(Of Form, Boolean) = Nothing)
        ' Messages are cleared so that assertions on Prueba.mensajes only see what this click
        ' produced.
        Prueba.mensajes.Clear()
        ' Calendars receive fecha and are accepted; frmInput is filled only when texto is given;
        ' every other form, including frmInput without texto, is passed to responder, and with no
        ' responder the result is False.
        Using Prueba.contestar(Function(oForm)
            If TypeOf oForm Is CoreBase.frmCalendar Then
                CType(oForm, CoreBase.frmCalendar).calMes.SetDate(fecha)
                CType(oForm, CoreBase.frmCalendar).btnAceptar.PerformClick()
            ElseIf TypeOf oForm Is CoreBase.frmInput AndAlso texto IsNot Nothing Then
                CType(oForm, CoreBase.frmInput).txtMonto.Text = texto
                CType(oForm, CoreBase.frmInput).btnAceptar.PerformClick()
            Else
                Return responder IsNot Nothing AndAlso responder(oForm)
            End If
            Return True
        End Function, si:=True)
            ' The click opens its forms, which the function above answers.
            oItem.PerformClick()
            ' Messages are pumped five times with 50 ms pauses, so work the click posts to the
            ' message loop, such as a BeginInvoke from a responder, runs before contestar is
            ' disposed.
            For i As Integer = 1 To 5
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Next
        End Using
    End Sub

    ' La fila de la lista de cuotas con el foco, como un clic derecho.
    Private Sub enfocarCuota(lc As GarveLin.LoanControl, fila As Integer)
        ' Clearing first leaves exactly one row selected, the one that also gets the focus.
        lc.ListCuotas.SelectedItems.Clear()
        lc.ListCuotas.Items(fila).Selected = True
        lc.ListCuotas.Items(fila).Focused = True
    End Sub

    Private Function cuotas(PTent As GarveLin.frmPresTent) As List(Of prestamosDS.spCuotasRow)
        ' The cuotas are read from the database each time; Estado = 0 keeps only live cuotas, and
        ' ordering by Numero makes index 0 the lowest number.
        Return PTent.oLoans.spCuotasTA.spCuotasPrestamoID(prestamoID).Where(Function(c) c.Estado = 0).OrderBy(Function(c) c.Numero).ToList()
    End Function

    Private Function ultimaNota() As String
        ' Returns the last line of the loan's annotation file under dataDir\Anotaciones; this
        ' throws if the file is missing or empty.
        Return IO.File.ReadAllLines(IO.Path.Combine(Config.curConf.dataDir, "Anotaciones", prestamoID & ".txt")).Last()
    End Function

    <Fact>
    Public Sub CambiarFechaYSaltarFechaMuevenLasCuotas()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim lc As GarveLin.LoanControl = PTent.ManageLoan
            ' The new start is ten days ahead, so every cuota date has to move from its original
            ' value.
            Dim inicio As Date = Today.AddDays(10)
            clic(lc.CambiarFechaToolStripMenuItem, inicio)
            ' After the change, cuota 1 falls a month after the new start and cuota 6 six months
            ' after it.
            Assert.Equal(inicio.AddMonths(1), cuotas(PTent)(0).Fecha.Date)
            Assert.Equal(inicio.AddMonths(6), cuotas(PTent)(5).Fecha.Date)
            Assert.Contains("La fecha de inicio del préstamo se cambió", ultimaNota())

            ' Saltar desde la cuota 3: ella y las siguientes pasan un mes, y la lista lo muestra.
            clic(lc.SaltarFechaDeCuotaToolStripMenuItem, inicio.AddMonths(3))
            ' Skipping from inicio+3 months leaves cuota 2 at inicio+2 and moves cuota 3 from
            ' inicio+3 to inicio+4.
            Assert.Equal(inicio.AddMonths(2), cuotas(PTent)(1).Fecha.Date)
            Assert.Equal(inicio.AddMonths(4), cuotas(PTent)(2).Fecha.Date)
            ' The list shows the moved date with shortFecha in its listCuotaVence column, in row
            ' 2, which is cuota 3.
            Assert.Equal(Config.curConf.shortFecha(inicio.AddMonths(4)), lc.ListCuotas.Items(2).SubItems(lc.listCuotaVence.Index).Text)
        Finally
            PTent.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ModificarTerminoRecalculaLasCuotasYCambiarTipoLoGuarda()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim lc As GarveLin.LoanControl = PTent.ManageLoan
            ' La función modificarTermino del cargo lo habilita.
            lc.ModificarTérminoToolStripMenuItem.Enabled = True
            ' The frmInput answer "4" asks for a term of 4 cuotas.
            clic(lc.ModificarTérminoToolStripMenuItem, texto:="4")
            Assert.Equal(4, cuotas(PTent).Count)
            ' The capital is spread over the new cuotas without changing its total of 6,000.
            Assert.Equal(6000D, cuotas(PTent).Sum(Function(c) c.Principal))
            Assert.Equal(4, lc.ListCuotas.Items.Count)
            ' The annotation records both the old count and the new one.
            Assert.Contains("de 6 a 4 cuotas", ultimaNota())

            ' The responder creates the type "Vehículo", selects the first entry in ListTipos and
            ' chooses it; any other form is refused.
            clic(lc.CambiarTipoDePréstamoToolStripMenuItem, responder:=Function(oForm)
                Dim oTipos As CoreBase.frmTipoDePrestamos = TryCast(oForm, CoreBase.frmTipoDePrestamos)
                If oTipos Is Nothing Then Return False
                oTipos.txtNombre.Text = "Vehículo"
                oTipos.btnAgregar.PerformClick()
                oTipos.ListTipos.Items(0).Selected = True
                oTipos.btnElegir.PerformClick()
                Return True
            End Function)
            ' The loan is expected to keep type 1, the one that was chosen.
            Assert.Equal(1, PTent.oLoans.spPrestamosTA.spPrestamoID(prestamoID)(0).TipoDePrestamo)
        Finally
            PTent.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PasarALegalYCambiarASaldadoConSuNota()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim lc As GarveLin.LoanControl = PTent.ManageLoan
            ' The click is made without a date, text or responder.
            clic(lc.PasarALegalToolStripMenuItem)
            Assert.Equal(CShort(etapaDePrestamo.Legal), PTent.oLoans.spPrestamosTA.spPrestamoID(prestamoID)(0).Etapa)
            ' A loan moved to the Legal stage stays in the client's loan list.
            Assert.Equal(1, lc.ListPrestamos.Items.Count)

            ' Saldado el día elegido; la nota que se abre termina en "debido a " y se completa.
            ' Su texto y sus botones caben en la ventana.
            Dim cabe As Boolean = False
            clic(lc.CambiarASaldadoToolStripMenuItem, Today.AddDays(-2), responder:=Function(oForm)
                Dim oNotas As CoreBase.frmAnotaciones = TryCast(oForm, CoreBase.frmAnotaciones)
                If oNotas Is Nothing Then Return False
                ' Both the notes box and the close button must lie entirely inside the form's
                ' client area.
                cabe = oNotas.ClientRectangle.Contains(oNotas.txtNotas.Bounds) AndAlso oNotas.ClientRectangle.Contains(oNotas.btnCerrar.Bounds)
                ' The text is appended rather than replaced, so the final note keeps the prefix
                ' the form opened with.
                oNotas.txtNotas.Text &= "un acuerdo"
                oNotas.btnGuardar.PerformClick()
                Return True
            End Function)
            Dim p As prestamosDS.spPrestamosRow = PTent.oLoans.spPrestamosTA.spPrestamoID(prestamoID)(0)
            Assert.Equal(CShort(etapaDePrestamo.Saldado), p.Etapa)
            Assert.Equal(Today.AddDays(-2), p.FechaSaldado.Date)
            ' A settled loan has no live cuotas left, and the loan list empties with it.
            Assert.Empty(cuotas(PTent))
            Assert.Equal(0, lc.ListPrestamos.Items.Count)
            Dim notas() As String = IO.File.ReadAllLines(IO.Path.Combine(Config.curConf.dataDir, "Anotaciones", prestamoID & ".txt"))
            ' One note records the change of stage; the last one is the note completed in the
            ' responder.
            Assert.Contains(notas, Function(n) n.Contains("ha sido cambiado desde") And n.Contains(" por "))
            Assert.EndsWith("debido a un acuerdo", notas.Last())
            Assert.True(cabe)
        Finally
            PTent.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ReacreditarReemplazaLasCuotasPendientes()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim lc As GarveLin.LoanControl = PTent.ManageLoan
            ' La cuota 1 venció hace 20 días: Recalcular Moras le pone su mora; tiene además un impuesto de 7.00.
            Dim oCuotas As prestamosDS.spCuotasDataTable = PTent.oLoans.spCuotasTA.spCuotasPrestamoID(prestamoID)
            oCuotas(0).Fecha = PTent.oLoans.currentDate.AddDays(-20)
            PTent.oLoans.spCuotasTA.Update(oCuotas)
            Dim oImpuesto As cobrosDS.spImpuestosRow = New cobrosDS.spImpuestosDataTable().NewspImpuestosRow()
            ' The 7.00 tax is tied to cuota 1 through its CuotaID and carries the same date.
            oImpuesto.PrestamoID = prestamoID : oImpuesto.CuotaID = oCuotas(0).CuotaID : oImpuesto.Numero = 1 : oImpuesto.Monto = 7 : oImpuesto.Fecha = oCuotas(0).Fecha
            oImpuesto.Table.Rows.Add(oImpuesto)
            Call New cobrosDSTableAdapters.spImpuestosTableAdapter().Update(oImpuesto)
            clic(lc.RecalcularMorasToolStripMenuItem)
            ' Wrapped in a Func so that each call reads the moras from the database again.
            Dim moras As Func(Of cobrosDS.spMorasDataTable) = Function() New cobrosDSTableAdapters.spMorasTableAdapter().spMorasPrestamoID(prestamoID)
            Dim mora As Decimal = moras()(0).Monto
            Assert.True(mora > 0)

            clic(lc.RevolverToolStripMenuItem, responder:=Function(oForm)
                Dim oRefinanciar As ProBase.frmRefinanciar = TryCast(oForm, ProBase.frmRefinanciar)
                If oRefinanciar Is Nothing Then Return False
                oRefinanciar.txtAdicional.Text = "500"
                oRefinanciar.txtCuotas.Text = "3"
                ' The fields are set right away, but the accept click is queued with BeginInvoke,
                ' so it runs after the responder returns, while clic pumps messages.
                oRefinanciar.BeginInvoke(Sub() oRefinanciar.btnAceptar.PerformClick())
                Return True
            End Function)
            ' 6,000 de capital, 100 de interés, la mora y el impuesto de la cuota vencida y 500 adicionales: 3 cuotas nuevas, numeradas desde 1.
            Assert.Equal({1S, 2S, 3S}, cuotas(PTent).Select(Function(c) CShort(c.Numero)).ToArray())
            ' 6,607 = 6,000 capital + 100 interest + 7 tax + 500 additional; the mora read earlier
            ' is added on top.
            Assert.Equal(6607D + mora, cuotas(PTent).Sum(Function(c) c.Principal))
            ' The old mora and the old tax are deactivated, because they are now part of the new
            ' capital.
            Assert.Equal(ProBase.loanDocuments.cargoDesactivado, moras()(0).Estado)
            Assert.Equal(ProBase.loanDocuments.cargoDesactivado, New cobrosDSTableAdapters.spImpuestosTableAdapter().spImpuestosPrestamoID(prestamoID)(0).Estado)
            Dim oPrestamo As prestamosDS.spPrestamosRow = PTent.oLoans.spPrestamosTA.spPrestamoID(prestamoID)(0)
            Assert.Equal(CShort(estadoDePrestamo.Refinanciado), oPrestamo.Estado)
            ' El préstamo describe sus cuotas vivas: cuántas son y cuánto es cada una.
            Assert.Equal(3, oPrestamo.CantidadDeCuotas)
            Assert.Equal(cuotas(PTent)(0).Monto, oPrestamo.MontoPorPagos)
            Assert.Equal(3, lc.ListCuotas.Items.Count)
            Assert.Contains("reacreditado", ultimaNota())

            ' La alerta y el cronograma cuentan sólo las cuotas vivas.
            clic(lc.AlertaDeAtrasoToolStripMenuItem)
            clic(lc.ItinerarioDePagosSimpleToolStripMenuItem)
            Dim carpeta As String = IO.Path.Combine(Config.curConf.dataDir, "Documentos", "Prestamos", prestamoID)
            Dim total As String = FormatCurrency(cuotas(PTent).Sum(Function(c) c.Monto))
            Dim alerta As String = IO.File.ReadAllText(IO.Directory.GetFiles(carpeta, "Alerta de Atraso*").Single())
            ' None of the new cuotas is overdue yet.
            Assert.Contains("presenta 0 cuota(s) vencida(s)", alerta)
            ' The balance is the sum of the live cuota amounts plus the 50.00 seguro.
            Assert.Contains("balance total de su préstamo es de " & FormatCurrency(cuotas(PTent).Sum(Function(c) c.Monto) + 50), alerta)
            Dim cronograma As String = IO.File.ReadAllText(IO.Directory.GetFiles(carpeta, "Cronograma de Pagos*").Single())
            ' Each of the three live cuotas appears once as pending; the replaced cuotas do not.
            Assert.Equal(3, Text.RegularExpressions.Regex.Matches(cronograma, "Pendiente").Count)
            Assert.Contains(total, cronograma)

            ' La mora que luego cae en la cuota nueva 2 se ve en su fila.
            oCuotas = PTent.oLoans.spCuotasTA.spCuotasPrestamoID(prestamoID)
            ' The new cuota 2 is picked with Estado = 0, because the replaced cuotas remain in the
            ' table with other states.
            Dim oSegunda As prestamosDS.spCuotasRow = oCuotas.Single(Function(c) c.Estado = 0 And c.Numero = 2)
            oSegunda.Fecha = PTent.oLoans.currentDate.AddDays(-20)
            PTent.oLoans.spCuotasTA.Update(oCuotas)
            clic(lc.RecalcularMorasToolStripMenuItem)
            ' Only one mora is active, since the earlier one was deactivated by the
            ' reacreditación.
            Dim nueva As cobrosDS.spMorasRow = moras().Single(Function(m) m.Estado = 0)
            Assert.Equal(oSegunda.CuotaID, nueva.CuotaID)
            Assert.Equal(FormatCurrency(nueva.Monto), lc.ListCuotas.Items(1).SubItems(lc.listCuotaMoras.Index).Text)
            ' Rows 0 and 2 must show no mora; an amount formatted as zero is counted as empty.
            Assert.Equal({"", ""}, {0, 2}.Select(Function(i) lc.ListCuotas.Items(i).SubItems(lc.listCuotaMoras.Index).Text.Replace(FormatCurrency(0), "")).ToArray())
        Finally
            PTent.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DescontarCapitalYAnularSeguroDesdeElMenuDeCuotas()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim lc As GarveLin.LoanControl = PTent.ManageLoan
            ' El parámetro permitirEliminarGastos lo habilita.
            lc.ReducirCapitalToolStripMenuItem.Enabled = True
            ' The focus is on row 0, cuota 1, whose capital is 1,000.
            enfocarCuota(lc, 0)
            clic(lc.ReducirCapitalToolStripMenuItem, texto:="1500")
            ' 1,500 is more than the 1,000 of capital, so it is rejected with a message.
            Assert.Contains(Prueba.mensajes, Function(m) m.Contains("no mayor que el capital"))
            ' The row is focused again before the second click.
            enfocarCuota(lc, 0)
            clic(lc.ReducirCapitalToolStripMenuItem, texto:="300")
            Dim c As prestamosDS.spCuotasRow = cuotas(PTent)(0)
            ' 300 comes off the capital only: 1,000 drops to 700, the payment drops from 1,100 to
            ' 800, and the interest stays 100.
            Assert.Equal({800D, 700D, 100D}, {c.Monto, c.Principal, c.Interes})
            Assert.Equal(FormatCurrency(800), lc.ListCuotas.Items(0).SubItems(lc.listCuotaMonto.Index).Text)
            ' Amounts in the note are written with the loan's es-DO currency format.
            Assert.Contains("se cambió de RD$1,100.00 a RD$800.00", ultimaNota())

            ' Anular la cuota de seguro de la fila de la cuota 2.
            enfocarCuota(lc, 1)
            clic(lc.AnularCuotaDeSeguroToolStripMenuItem)
            Assert.Equal(ProBase.loanDocuments.cargoDesactivado, PTent.oLoans.spSegurosPagosTA.spSegurosPagosPrestamoID(prestamoID)(0).Estado)
            ' Without the seguro, the row total goes back from 1,150 to 1,100.
            Assert.Equal(FormatCurrency(1100), lc.ListCuotas.Items(1).SubItems(lc.listCuotaTotal.Index).Text)
        Finally
            PTent.Dispose()
        End Try
    End Sub

End Class
