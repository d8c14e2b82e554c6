Imports Config
Imports CoreDB
Imports coreTypes
Imports Npgsql

''' <summary>
''' La pestaña Gestionar: las cuotas de cada fórmula, y un préstamo nuevo que se calcula, se guarda,
''' se lee de nuevo y se tramita (aprobar y desembolsar, declinar) desde la lista.
''' </summary>
Public Class GestionTests

    ''' <summary>Un valor de la base de datos de la empresa de la prueba.</summary>
    Private Shared Function consultar(sql As String, ParamArray valores() As Object) As Object
        Using oConexion As New NpgsqlConnection(DataBase.cadenaDeConexion())
            oConexion.Open()
            Dim oComando As New NpgsqlCommand(sql, oConexion)
            For i As Integer = 0 To valores.Length - 1
                oComando.Parameters.AddWithValue("p" & i, valores(i))
            Next
            Return oComando.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Atiende la ventana hasta que la condición se cumpla (la lista se llena en otro hilo).</summary>
    Private Shared Sub esperar(condicion As Func(Of Boolean))
        Dim limite As Date = Now.AddSeconds(20)
        While Not condicion() And Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>Un evento de foco de la casilla, como cuando el usuario sale de ella.</summary>
    Private Shared Sub salirDe(oCasilla As Control)
        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oCasilla, {EventArgs.Empty})
    End Sub

    Private Shared Sub cerrar(oPres As GarveLin.frmPresTent)
        Dim oLogin As Form = oPres.oLogin
        oPres.Dispose()
        oLogin.Dispose()
    End Sub

    ''' <summary>Empresa ▸ Modo de Gestión: Lanbemex, el modo que tiene Tramitar.</summary>
    Private Shared Sub modoLanbemex(oPres As GarveLin.frmPresTent)
        Using Prueba.contestar(Function(oForm)
                                   If TypeOf oForm Is ProBase.frmModoGestionPres Then
                                       CType(oForm, ProBase.frmModoGestionPres).cbxGestion.SelectedIndex = 1
                                       CType(oForm, ProBase.frmModoGestionPres).btnGuardar.PerformClick()
                                       Return True
                                   End If
                                   Return False
                               End Function)
            oPres.ModoDeGestionToolStripMenuItem.PerformClick()
        End Using
    End Sub

    ''' <summary>
    ''' Desde el botón Nuevo Préstamo, con un cliente nuevo elegido en frmItemList (o, con
    ''' porMenu, desde Préstamos ▸ Agregar Préstamo ▸ Sí, agregándolo en la pestaña Clientes):
    ''' 12,000 al 2 % en 12 cuotas, forma de pago mensual y fórmula Amortizado de sus menús, y
    ''' Hacer Cálculos.
    ''' </summary>
    Private Shared Function comenzarPrestamo(oPres As GarveLin.frmPresTent, nombre As String, Optional porMenu As Boolean = False) As GarveLin.LoanControl
        Dim oLC As GarveLin.LoanControl = oPres.ManageLoan
        ' La moneda de la empresa (sin ella, bajo la cultura invariante, el préstamo queda sin moneda).
        If curConf.curMoneda = "" Then curConf.curMoneda = "es-DO"
        If porMenu Then
            ' Cualquier otra ventana (como la lista para elegir el cliente) se cierra y el préstamo no empieza.
            Using Prueba.contestar(Function(oForm) False, si:=True)
                oPres.AgregarPréstamoToolStripMenuItem.PerformClick()
                oPres.oClientes.txtNombres.Text = nombre
                oPres.oClientes.txtApellidos.Text = "Prueba"
                oPres.oClientes.GuardarToolStripButton.PerformClick()
            End Using
        Else
            consultar("INSERT INTO spClientes (Nombres, Apellidos) VALUES (@p0, 'Prueba')", nombre)
            Using Prueba.contestar(Function(oForm)
                                       If TypeOf oForm Is CoreBase.frmItemList Then
                                           CType(oForm, CoreBase.frmItemList).txtBuscar.Text = nombre
                                           CType(oForm, CoreBase.frmItemList).btnAceptar.PerformClick()
                                           Return True
                                       End If
                                       Return False
                                   End Function)
                oLC.NuevoPrestamoButton.PerformClick()
            End Using
        End If
        oLC.txtMontoAprobado.Text = "12000"
        oLC.txtIntereses.Text = "2%"
        oLC.txtCuotas.Text = "12"
        oLC.MensualToolStripMenuItem1.PerformClick()
        oLC.AmortizadoToolStripMenuItem.PerformClick()
        oLC.CalcularToolStripBtn.PerformClick()
        Return oLC
    End Function

    Private Shared Function guardar(oLC As GarveLin.LoanControl) As String
        Using Prueba.contestar(Function(oForm) False)
            oLC.SaveToolStripButton.PerformClick()
        End Using
        Return CStr(consultar("SELECT PrestamoID FROM spPrestamos ORDER BY Fecha DESC LIMIT 1"))
    End Function

    ''' <summary>El préstamo del código en la lista de Sometidos, con el foco.</summary>
    Private Shared Sub enfocarSometido(oLC As GarveLin.LoanControl, prestamoID As String)
        oLC.ListPrestamos.Items.Clear()
        oLC.SometidosToolStripMenuItem.PerformClick()
        esperar(Function() oLC.ListPrestamos.Items.Count > 0)
        Assert.Equal(prestamoID, oLC.ListPrestamos.Items(0).Text)
        oLC.ListPrestamos.FocusedItem = oLC.ListPrestamos.Items(0)
    End Sub

    <Fact>
    Public Sub UnPrestamoNuevoSeCalculaGuardaApruebaYDesembolsa()
        Dim oPres As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Try
            ' Al entrar, la barra de búsqueda de la lista muestra su casilla (Mono la dejaba sin ancho).
            Assert.True(oPres.ManageLoan.LoansToolStrip.Visible)
            Assert.Equal(140, oPres.ManageLoan.txtBuscadoToolStrip.Width)
            modoLanbemex(oPres)
            Prueba.mensajes.Clear()
            Dim oLC As GarveLin.LoanControl = comenzarPrestamo(oPres, "Marta", porMenu:=True)
            Assert.Contains("Marta", oLC.prestamoBox.Text)
            Assert.True(oLC.PrestamoToolStrip.Visible)
            ' Cuota fija: 12,000 × 0.02 / (1 − 1.02^−12) = 1,134.72; el redondeo deja 0.05 menos en la última.
            Assert.Equal(12, oLC.listCuotasNuevas.Items.Count)
            Assert.Equal(1134.72D, oLC.cuotasNuevas(0).Monto)
            Assert.Equal(1616.59D, oLC.cuotasNuevas.Sum(Function(c) c.Interes))
            Assert.Equal(New loanBase.loanManager().proximoDiaHabil(Today.AddMonths(1)), oLC.cuotasNuevas(0).Fecha.Date)
            Assert.True(oLC.SaveToolStripButton.Enabled)

            Dim prestamoID As String = guardar(oLC)
            Assert.Contains(Prueba.mensajes, Function(m) m.Contains(prestamoID) And m.Contains("guardado"))
            Assert.Equal(CShort(estadoDePrestamo.Sometido), CShort(consultar("SELECT Estado FROM spPrestamos WHERE PrestamoID = @p0", prestamoID)))
            Assert.Equal(1134.72D, CDec(consultar("SELECT MontoPorPagos FROM spPrestamos WHERE PrestamoID = @p0", prestamoID)))
            Assert.Equal(CInt(FrecuenciaDePagos.mensual), CInt(consultar("SELECT FrecuenciaDePagos FROM spPrestamos WHERE PrestamoID = @p0", prestamoID)))
            Assert.Equal(12L, CLng(consultar("SELECT count(*) FROM spCuotas WHERE PrestamoID = @p0", prestamoID)))
            Assert.Equal(1L, CLng(consultar("SELECT count(*) FROM spSolicitudes")))

            oPres.oLoans.changeParametro(Parametros.Contabilidad_Cuenta_Desembolsos, 101)
            enfocarSometido(oLC, prestamoID)
            Using Prueba.contestar(Function(oForm) False)
                oLC.AprobarYDesembolsarToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal(CShort(estadoDePrestamo.emitido), CShort(consultar("SELECT Estado FROM spPrestamos")))
            Assert.Equal(1S, CShort(consultar("SELECT Etapa FROM spPrestamos")))
            Assert.Equal(13616.59D, CDec(consultar("SELECT sum(Monto) FROM spCuotas WHERE PrestamoID = @p0", prestamoID)))
            ' El diario: préstamo por cobrar al débito y caja al crédito.
            Assert.Equal(12000D, CDec(consultar("SELECT Debito FROM spEntradasDeDiario WHERE Origen = 'spPrestamos' AND CuentaContable = @p0", "Préstamo " & prestamoID)))
            Assert.Equal(12000D, CDec(consultar("SELECT Credito FROM spEntradasDeDiario WHERE Origen = 'spPrestamos' AND CuentaContable = 'Caja' AND Referencia = @p0", prestamoID)))
            ' Y la contabilidad carga el desembolso a su cuenta.
            Assert.Contains(";101;0;12000.00;", IO.File.ReadAllLines(IO.Path.Combine(curConf.dataDir, "Contabilidad", "diario.csv")).Last())
        Finally
            cerrar(oPres)
        End Try
    End Sub

    <Fact>
    Public Sub LaCondicionDeUnaGarantiaDelClienteSeGuarda()
        Dim oPres As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Try
            Dim oLC As GarveLin.LoanControl = comenzarPrestamo(oPres, "Marta")
            consultar("INSERT INTO spGarantias (ClienteID, Articulo) SELECT ClienteID, 'Nevera' FROM spClientes WHERE Nombres = @p0", "Marta")
            ' Gestionar Préstamos, Ver Garantías; Manejar Garantía (cerrada sin cambios) vuelve a llenar la lista con la garantía nueva.
            oLC.btnGestionarPrestamos.PerformClick()
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(oLC.lnkSwitchCuotas, {New LinkLabelLinkClickedEventArgs(oLC.lnkSwitchCuotas.Links(0))})
            oLC.garantiaList.Focus()
            Using Prueba.contestar(Function(oForm) False)
                oLC.ManejarGarantíaToolStripMenuItem.PerformClick()
            End Using
            oLC.garantiaList.Focus()
            oLC.garantiaList.Items(0).Focused = True
            oLC.BuenaToolStripMenuItem.PerformClick()
            Assert.Equal(CShort(GarantiaCondicion.Buena), CShort(consultar("SELECT Condicion FROM spGarantias")))
        Finally
            cerrar(oPres)
        End Try
    End Sub

    <Fact>
    Public Sub UnPrestamoGuardadoSeRevisaCambiaYDeclina()
        Dim oPres As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Try
            modoLanbemex(oPres)
            Dim oLC As GarveLin.LoanControl = comenzarPrestamo(oPres, "Pedro")
            oLC.SemanalToolStripMenuItem1.PerformClick()
            Dim prestamoID As String = guardar(oLC)
            Assert.Equal(CInt(FrecuenciaDePagos.semanal), CInt(consultar("SELECT FrecuenciaDePagos FROM spPrestamos")))
            ' Doce semanas; el préstamo nuevo excluye los domingos y los días festivos.
            Assert.Equal(New loanBase.loanManager().proximoDiaHabil(Today.AddDays(84)), CDate(consultar("SELECT max(Fecha) FROM spCuotas")).Date)

            ' Revisar lo lee en la pestaña Gestionar, con el impuesto propio del préstamo; con 6 cuotas se guarda de nuevo.
            consultar("INSERT INTO spImpuestoPrestamos (PrestamoID, ImpuestoPorcentaje) VALUES (@p0, 0.18)", prestamoID)
            enfocarSometido(oLC, prestamoID)
            Prueba.mensajes.Clear()
            Using Prueba.contestar(Function(oForm) False)
                oLC.RevisarToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal("", String.Join("|", Prueba.mensajes))
            Assert.Equal(18D, oLC.porcentajeImpuestos)
            Assert.Equal("12", oLC.txtCuotas.Text)
            Assert.Equal(12000D, curConf.toDecimal(oLC.txtMontoAprobado.Text))
            Assert.True(oLC.SemanalToolStripMenuItem1.Checked)
            Assert.Equal(12, oLC.listCuotasNuevas.Items.Count)
            oLC.txtCuotas.Text = "6"
            oLC.CalcularToolStripBtn.PerformClick()
            guardar(oLC)
            Assert.Equal(1L, CLng(consultar("SELECT count(*) FROM spPrestamos")))
            Assert.Equal(6L, CLng(consultar("SELECT count(*) FROM spCuotas WHERE PrestamoID = @p0", prestamoID)))
            ' Sin impuesto propio rige el del parámetro, no el del préstamo revisado antes.
            consultar("DELETE FROM spImpuestoPrestamos")
            oPres.oLoans.changeParametro(Parametros.impuestoPorcentaje, "0")
            enfocarSometido(oLC, prestamoID)
            Using Prueba.contestar(Function(oForm) False)
                oLC.RevisarToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal(0D, oLC.porcentajeImpuestos)

            enfocarSometido(oLC, prestamoID)
            Using Prueba.contestar(Function(oForm) False)
                oLC.DeclinarToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal(CShort(estadoDePrestamo.Declinado), CShort(consultar("SELECT Estado FROM spPrestamos")))
            oLC.ListPrestamos.Items.Clear()
            oLC.DeclinadosToolStripMenuItem.PerformClick()
            esperar(Function() oLC.ListPrestamos.Items.Count > 0)
            Assert.Equal(prestamoID, oLC.ListPrestamos.Items(0).Text)
        Finally
            cerrar(oPres)
        End Try
    End Sub

    <Fact>
    Public Sub SeRehusanElMontoVacioElClienteQueFaltaYLosDecimalesDelDemo()
        Dim oPres As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Try
            Dim oLC As GarveLin.LoanControl = comenzarPrestamo(oPres, "Rosa")
            Prueba.mensajes.Clear()
            Using Prueba.contestar(Function(oForm) False)
                ' Sin licencia el interés con decimales se borra y se ofrece la licencia.
                oLC.txtIntereses.Text = "2.5"
                salirDe(oLC.txtIntereses)
                Assert.Equal("", oLC.txtIntereses.Text)
                Assert.Contains(Prueba.mensajes, Function(m) m.Contains("no permite el uso de decimales"))
                oLC.txtIntereses.Text = "2%"

                oLC.txtMontoAprobado.Text = ""
                oLC.SaveToolStripButton.PerformClick()
                Assert.Contains(Prueba.mensajes, Function(m) m.Contains("Debe escribir el monto"))

                ' Un préstamo cuyo cliente no se eligió.
                oLC.txtMontoAprobado.Text = "500"
                oPres.aContract.curClienteRow = Nothing
                oLC.SaveToolStripButton.PerformClick()
                Assert.Contains(Prueba.mensajes, Function(m) m.Contains("Debe elegir el"))
            End Using
            Assert.Equal(0L, CLng(consultar("SELECT count(*) FROM spPrestamos")))
        Finally
            cerrar(oPres)
        End Try
    End Sub

    ''' <summary>1,000 al 10 % por cuota (mensual) en 2 cuotas, con cada fórmula del menú.</summary>
    <Theory>
    <InlineData(Incurrimiento.CapitalLineal, 200, 500, 500)>
    <InlineData(Incurrimiento.Amortizado, 152.38, 476.19, 523.81)>
    <InlineData(Incurrimiento.CapitalAlTermino, 200, 0, 1000)>
    <InlineData(Incurrimiento.Amortisable, 210, 500, 500)>
    <InlineData(Incurrimiento.SaldoInsoluto, 150, 500, 500)>
    <InlineData(Incurrimiento.Personalizado, 300, 500, 500)>
    <InlineData(Incurrimiento.CapitalSinTermino, 200, 0, 0)>
    <InlineData(Incurrimiento.CapitalPendiente, 200, 0, 1000)>
    <InlineData(Incurrimiento.Subscripcion, 0, 500, 500)>
    Public Sub LasCuotasDeCadaFormula(formula As Incurrimiento, intereses As Double, capitalUno As Double, capitalDos As Double)
        Dim oRow As prestamosDS.spPrestamosRow = New prestamosDS.spPrestamosDataTable().NewspPrestamosRow
        oRow.PrestamoID = "P"
        oRow.MontoPrestamo = 1000
        oRow.Interes = If(formula = Incurrimiento.Subscripcion, 0, 10)
        oRow.CantidadDeCuotas = 2
        oRow.FrecuenciaDePagos = FrecuenciaDePagos.mensual
        oRow.Incurrimiento = CShort(formula)
        oRow.MontoEstimadoAlTermino = 1300
        oRow.FechaInicioDeIncurrimiento = #1/31/2025#
        Dim oCuotas As prestamosDS.spCuotasDataTable = New loanBase.loanManager().calcularCuotas(oRow, False, 2)
        Assert.Equal(CDec(intereses), oCuotas.Sum(Function(c) c.Interes))
        Assert.Equal(CDec(capitalUno), oCuotas(0).Principal)
        Assert.Equal(CDec(capitalDos), oCuotas(1).Principal)
        ' Los meses se cuentan desde el inicio: 31 ▸ 28 de febrero ▸ 31 de marzo.
        Assert.Equal(#2/28/2025#, oCuotas(0).Fecha)
        Assert.Equal(#3/31/2025#, oCuotas(1).Fecha)
    End Sub

    <Fact>
    Public Sub LasFechasPorFormaDePagoSaltanDomingosYFestivos()
        Dim oLoans As New loanBase.loanManager
        oLoans.diasFestivos.Add(#1/6/2025#)
        ' Quincenal: el mismo día del mes y 15 días después.
        Assert.Equal(#1/16/2025#, oLoans.fechaDeCuota(FrecuenciaDePagos.quincenal, #1/1/2025#, 1, False))
        Assert.Equal(#2/1/2025#, oLoans.fechaDeCuota(FrecuenciaDePagos.quincenal, #1/1/2025#, 2, False))
        Assert.Equal(#1/15/2025#, oLoans.fechaDeCuota(FrecuenciaDePagos.BiSemanal, #1/1/2025#, 1, False))
        Assert.Equal(#4/1/2025#, oLoans.fechaDeCuota(FrecuenciaDePagos.Trimestral, #1/1/2025#, 1, False))
        Assert.Equal(#1/1/2026#, oLoans.fechaDeCuota(FrecuenciaDePagos.Anual, #1/1/2025#, 1, False))
        ' Diario desde el viernes 3: el domingo 5 y el festivo lunes 6 pasan al martes 7.
        Assert.Equal(#1/5/2025#, oLoans.fechaDeCuota(FrecuenciaDePagos.Diario, #1/3/2025#, 2, False))
        Assert.Equal(#1/7/2025#, oLoans.fechaDeCuota(FrecuenciaDePagos.Diario, #1/3/2025#, 2, True))
        ' El interés de una cuota semanal es 7 × 12 / 365 de la tasa mensual, o 7/30 con meses de 30 días.
        Assert.Equal(7D * 12D / 365D, oLoans.fraccionDeMes(FrecuenciaDePagos.semanal, False))
        Assert.Equal(7D / 30D, oLoans.fraccionDeMes(FrecuenciaDePagos.semanal, True))
    End Sub

End Class
