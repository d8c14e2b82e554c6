Imports CoreDB
Imports coreTypes
Imports System.Reflection

''' <summary>
''' La pestaña de préstamos como la une la ventana principal: qué préstamos lista cada búsqueda,
''' cada filtro y cada cartera, sobre préstamos que la prueba pone en la base de datos.
''' </summary>
Public Class ListadosTests

    ''' <summary>Agrega el cliente y devuelve su ClienteID (lo pone la base de datos).</summary>
    Private Shared Function cliente(oPTent As GarveLin.frmPresTent, nombres As String, apellidos As String, Optional nacido As Date = Nothing) As Integer
        ' A detached DataTable is used only to get a typed row for the table adapter's Update. The
        ' database assigns ClienteID, so the ID is read back by searching for the full name
        ' "nombres apellidos". When two clients share a full name, the first returned row is used.
        Dim oTabla As New ClientesDS.spClientesDataTable
        Dim oFila As ClientesDS.spClientesRow = oTabla.NewspClientesRow
        oFila.Nombres = nombres : oFila.Apellidos = apellidos
        ' An omitted Date is the default DateTime. The birth date column is only set when a real
        ' date was passed, so clients without one keep the column unset.
        If nacido <> Nothing Then oFila.FechaDeNacimiento = nacido
        oTabla.AddspClientesRow(oFila)
        oPTent.oLoans.spClientesTA.Update(oFila)
        Return oPTent.oLoans.spClientesTA.spClientesBuscarNombreCompleto(nombres & " " & apellidos)(0).ClienteID
    End Function

    ''' <summary>
    ''' Every loan starts with MontoAprobado 1000 and MontoEstimadoAlTermino 1200. ajustar runs
    ''' before the row is added, so it can override these (G2 sets MontoAprobado 8000) and set
    ''' state, stage or dates as part of the insert.
    ''' </summary>
    Private Shared Sub prestamo(oPTent As GarveLin.frmPresTent, id As String, clienteID As Integer, Optional ajustar As Action(Of prestamosDS.spPrestamosRow) = Nothing)
        Dim oTabla As New prestamosDS.spPrestamosDataTable
        Dim oFila As prestamosDS.spPrestamosRow = oTabla.NewspPrestamosRow
        oFila.PrestamoID = id : oFila.ClienteID = clienteID : oFila.MontoAprobado = 1000 : oFila.MontoEstimadoAlTermino = 1200
        If ajustar IsNot Nothing Then ajustar(oFila)
        oTabla.AddspPrestamosRow(oFila)
        oPTent.oLoans.spPrestamosTA.Update(oFila)
    End Sub

    ''' <summary>Hace la acción y espera (el listado llega por Invoke desde su hilo) a que la lista cambie; devuelve sus códigos.</summary>
    Private Shared Function listar(oLoan As GarveLin.LoanControl, accion As Action) As String
        ' A placeholder row "…" marks the old list. The loop waits until the first row is no
        ' longer "…", or the list is empty, or 20 seconds pass. If the limit is reached, the
        ' result is "…", so the assertion fails and shows why.
        oLoan.ListPrestamos.Items.Clear()
        oLoan.ListPrestamos.Items.Add("…")
        accion()
        Dim limite As Date = Now.AddSeconds(20)
        While oLoan.ListPrestamos.Items.Count > 0 AndAlso oLoan.ListPrestamos.Items(0).Text = "…" AndAlso Now < limite
            ' DoEvents pumps messages, so the listing thread's Invoke calls can run on this UI
            ' thread while the test waits. Without it they would stay queued until the limit.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' The codes are sorted before joining, so the list order does not matter: A3, A1, A2 gives
        ' "A1,A2,A3". An empty list gives "", which the tests use to mean that no loan was listed.
        Return String.Join(",", oLoan.ListPrestamos.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t))
    End Function

    ''' <summary>Contesta un frmInput con ese texto.</summary>
    Private Shared Function entrar(texto As String) As Func(Of Form, Boolean)
        ' The answer function returns False for any form that is not a frmInput, leaving it
        ' unhandled. For a frmInput it types the text into txtMonto, clicks Aceptar and returns
        ' True.
        Return Function(oForm)
                   If TypeOf oForm IsNot CoreBase.frmInput Then Return False
                   CType(oForm, CoreBase.frmInput).txtMonto.Text = texto
                   CType(oForm, CoreBase.frmInput).btnAceptar.PerformClick()
                   Return True
               End Function
    End Function

    Private Shared Sub cerrarCombo(oCombo As ToolStripComboBox)
        ' OnDropDownClosed is protected, so it is called by reflection to raise DropDownClosed as
        ' if the user had closed the drop-down. The tests expect a new listing after it, with
        ' whatever item the combo currently holds.
        GetType(ToolStripComboBox).GetMethod("OnDropDownClosed", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oCombo, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Each item is selected only if its code is in ids, and all other items are deselected.
    ''' Selected items also take the focus, so the last one selected ends up focused. Codes that are
    ''' not in the list are ignored.
    ''' </summary>
    Private Shared Sub seleccionar(oLoan As GarveLin.LoanControl, ParamArray ids() As String)
        For Each oItem As ListViewItem In oLoan.ListPrestamos.Items
            oItem.Selected = ids.Contains(oItem.Text)
            If oItem.Selected Then oItem.Focused = True
        Next
    End Sub

    ''' <summary>
    ''' The login form is read before the main form is disposed, and then both are disposed in the
    ''' same order InicioTests uses.
    ''' </summary>
    Private Shared Sub cerrar(oPTent As GarveLin.frmPresTent)
        Dim oLogin As Form = oPTent.oLogin
        oPTent.Dispose()
        oLogin.Dispose()
    End Sub

    ''' <summary>Entra al programa, hace la prueba con la pestaña de préstamos y cierra la sesión.</summary>
    Private Shared Sub conPestana(probar As Action(Of GarveLin.frmPresTent, GarveLin.LoanControl))
        ' Every test runs against a fresh session's main form and its ManageLoan control. cerrar
        ' runs in Finally, so a failed assertion still closes the session.
        Dim oPTent As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Try
            probar(oPTent, oPTent.ManageLoan)
        Finally
            cerrar(oPTent)
        End Try
    End Sub

    ''' <summary>Agrega la cuota número 1 del préstamo.</summary>
    Private Shared Sub primeraCuota(oPTent As GarveLin.frmPresTent, cuotaID As Long, prestamoID As String, monto As Decimal, fecha As Date)
        ' The caller supplies CuotaID (9001, 9002 in the tests) instead of the database assigning
        ' it. Numero is always 1.
        Dim oCuotas As New prestamosDS.spCuotasDataTable
        Dim oCuota As prestamosDS.spCuotasRow = oCuotas.NewspCuotasRow
        oCuota.CuotaID = cuotaID : oCuota.PrestamoID = prestamoID : oCuota.Numero = 1 : oCuota.Monto = monto : oCuota.Fecha = fecha
        oCuotas.AddspCuotasRow(oCuota)
        oPTent.oLoans.spCuotasTA.Update(oCuota)
    End Sub

    <Fact>
    Public Sub LaPestanaCargaYListaActivosTodosSaldadosYPorEstado()
        conPestana(Sub(oPTent, oLoan)
                       Assert.True(oLoan.progLoaded)
                       Assert.Same(oPTent, oLoan.PTent)
                       Assert.Equal(oPTent.oConfig.curEmpleadoID, oLoan.oCartera.EmpleadoID)
                       ' The first entry of the search combo is an IDFormat object, and one
                       ' entry's text is "Código de Préstamo". The search tests pick entries by
                       ' that text.
                       Assert.IsType(Of ProBase.IDFormat)(oLoan.busquedaComboBox.Items(0))
                       Assert.Contains("Código de Préstamo", oLoan.busquedaComboBox.Items.Cast(Of Object).Select(Function(o) o.ToString))
                       Assert.True(oLoan.cbxSucursalesToolStrip.ComboBox.Items.Count > 0)

                       Dim rosa As Integer = cliente(oPTent, "Rosa", "Mena")
                       prestamo(oPTent, "A1", rosa)
                       prestamo(oPTent, "A2", rosa, Sub(f) f.Estado = estadoDePrestamo.Renegociado)
                       prestamo(oPTent, "A3", rosa, Sub(f) f.Estado = estadoDePrestamo.Refinanciado)
                       prestamo(oPTent, "S1", rosa, Sub(f) f.Etapa = etapaDePrestamo.Saldado)
                       prestamo(oPTent, "X1", rosa, Sub(f)
                                                        f.Etapa = etapaDePrestamo._Inactivo
                                                        f.Estado = estadoDePrestamo.Anulado
                                                    End Sub)
                       Assert.Equal("A1,A2,A3", listar(oLoan, AddressOf oLoan.allContractsToolStripB.PerformClick))
                       Assert.Equal("A1,A2,A3,S1,X1", listar(oLoan, AddressOf oLoan.TodoConToolStripB.PerformClick))
                       Assert.Equal("S1", listar(oLoan, AddressOf oLoan.ToolStripSaldados.PerformClick))
                       Assert.Equal("A2", listar(oLoan, AddressOf oLoan.ToolStripRenegociado.PerformClick))
                       Assert.Equal("A3", listar(oLoan, AddressOf oLoan.RefinanciadosToolStrip.PerformClick))
                       Assert.Equal("X1", listar(oLoan, AddressOf oLoan.ToolStrAnulados.PerformClick))
                   End Sub)
    End Sub

    <Fact>
    Public Sub BuscaPorApellidoNombreYCodigo()
        conPestana(Sub(oPTent, oLoan)
                       ' Both clients are named Ana, with different surnames. The surname search
                       ' must return only Peña's two loans, and the name search must ask which Ana
                       ' is meant.
                       Dim gomez As Integer = cliente(oPTent, "Ana", "Gómez")
                       Dim pena As Integer = cliente(oPTent, "Ana", "Peña")
                       prestamo(oPTent, "P1", gomez)
                       prestamo(oPTent, "P2", pena)
                       prestamo(oPTent, "P3", pena)
                       ' buscar picks the search field by its display text, types the term and
                       ' clicks search. All of this happens inside listar, so the result is read
                       ' only after the listing arrives.
                       Dim buscar = Function(termino As String, texto As String) listar(oLoan, Sub()
                                                                                                  oLoan.busquedaComboBox.ComboBox.SelectedItem = oLoan.busquedaComboBox.Items.Cast(Of Object).First(Function(o) o.ToString = termino)
                                                                                                  oLoan.txtBuscadoToolStrip.Text = texto
                                                                                                  oLoan.buscarPrestamoToolStrip.PerformClick()
                                                                                              End Sub)
                       Assert.Equal("P2,P3", buscar("Apellidos", "Peña"))
                       Assert.Equal("P1", buscar("Código de Préstamo", "P1"))
                       ' Dos clientes se llaman Ana: se elige uno en frmItemList.
                       Using Prueba.contestar(Function(oForm)
                                                  Dim oLista = TryCast(oForm, CoreBase.frmItemList)
                                                  If oLista Is Nothing Then Return False
                                                  Assert.Equal(2, oLista.itemListView.Items.Count)
                                                  ' The row whose text is Gómez's ClienteID is chosen,
                                                  ' so only P1 may come back from the name search.
                                                  oLista.itemListView.Items.Cast(Of ListViewItem).First(Function(i) i.Text = CStr(gomez)).Selected = True
                                                  oLista.btnAceptar.PerformClick()
                                                  Return True
                                              End Function)
                           Assert.Equal("P1", buscar("Nombres", "Ana"))
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub BuscaPorFechaDeNacimiento()
        conPestana(Sub(oPTent, oLoan)
                       ' Only Luis Paz gets the birth date 1980-05-17, and the calendar below
                       ' answers with that date, so N2 must not be listed.
                       prestamo(oPTent, "N1", cliente(oPTent, "Luis", "Paz", New Date(1980, 5, 17)))
                       prestamo(oPTent, "N2", cliente(oPTent, "Rosa", "Mena"))
                       ' N1 gets one installment, due 30 days ahead, so the installment list has
                       ' something to show once N1 is the only result.
                       primeraCuota(oPTent, 9002, "N1", 300, Today.AddDays(30))
                       ' Choosing the field does not list anything by itself. The search runs when
                       ' the combo's drop-down closes, which listar triggers through cerrarCombo.
                       oLoan.busquedaComboBox.ComboBox.SelectedItem = "Fecha De Nacimiento"
                       Using Prueba.contestar(Function(oForm)
                                                  Dim oCal = TryCast(oForm, CoreBase.frmCalendar)
                                                  If oCal Is Nothing Then Return False
                                                  oCal.calMes.SetDate(New Date(1980, 5, 17))
                                                  oCal.btnAceptar.PerformClick()
                                                  Return True
                                              End Function)
                           Assert.Equal("N1", listar(oLoan, Sub() cerrarCombo(oLoan.busquedaComboBox)))
                       End Using
                       ' Su único préstamo: se muestran sus cuotas.
                       Assert.NotEmpty(oLoan.ListCuotas.Items)
                       ' El reloj de la lista (cada dos minutos) deja el listado, el préstamo elegido y sus cuotas.
                       seleccionar(oLoan, "N1")
                       ' Both tabs are set to their loan pages before the tick, as they would be
                       ' for a user looking at the list.
                       oPTent.tabFrame.SelectedTab = oPTent.TabPrestamos
                       oLoan.TabLoanTech.SelectedTab = oLoan.TabPrestamos
                       ' Timer.OnTick is protected, so it is invoked by reflection to fire one
                       ' Tick now instead of waiting for the interval.
                       GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oPTent.ldrTimer, {EventArgs.Empty})
                       ' No placeholder is used here because the list should stay as it is. A
                       ' fixed two-second pump gives any Invoke from the refresh time to land
                       ' before the checks.
                       Dim hasta As Date = Now.AddSeconds(2)
                       While Now < hasta
                           Application.DoEvents()
                           Threading.Thread.Sleep(20)
                       End While
                       Assert.Equal("N1", String.Join(",", oLoan.ListPrestamos.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Text)))
                       Assert.Equal(1, oLoan.ListPrestamos.Items.Count)
                       Assert.NotEmpty(oLoan.ListCuotas.Items)
                   End Sub)
    End Sub

    ''' <summary>Pone el puntero en el centro de la zona de la lista y le pasa ese movimiento a sus filas (ItemControl de Mono).</summary>
    Private Shared Sub moverPuntero(oLista As ListView, zona As Drawing.Rectangle)
        ' The centre is found with integer division: a zone Rectangle(10, 40, 100, 17) gives the
        ' point (60, 48), which is then turned into screen coordinates. The rows control is
        ' reached through ListView's private field item_control. GetField returns Nothing on a
        ' runtime without that field, and Invoke then throws.
        Cursor.Position = oLista.PointToScreen(New Drawing.Point(zona.X + zona.Width \ 2, zona.Y + zona.Height \ 2))
        Dim oFilas As Object = GetType(ListView).GetField("item_control", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oLista)
        GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(oFilas, {New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)})
    End Sub

    <Fact>
    Public Sub LaListaLlenadaConMenosPrestamosBajoElPunteroSigueAlMoverlo()
        ' Nine loans H1 to H9 are listed, with only H1 Renegociado. The pointer rests on the ninth
        ' row (index 8) when the renegotiated filter shrinks the list to one row, and moving the
        ' pointer afterwards must leave H1 in place.
        conPestana(Sub(oPTent, oLoan)
                       Dim rosa As Integer = cliente(oPTent, "Rosa", "Mena")
                       For i As Integer = 1 To 9
                           ' The lambda captures i, but prestamo runs ajustar within the same loop
                           ' pass, so each loan sees its own value of i.
                           prestamo(oPTent, "H" & i, rosa, Sub(f) If i = 1 Then f.Estado = estadoDePrestamo.Renegociado)
                       Next
                       listar(oLoan, AddressOf oLoan.allContractsToolStripB.PerformClick)
                       moverPuntero(oLoan.ListPrestamos, oLoan.ListPrestamos.Items(8).Bounds)
                       Assert.Equal("H1", listar(oLoan, AddressOf oLoan.ToolStripRenegociado.PerformClick))
                       ' El puntero sale de la única fila: Mono buscaba la fila 9 que ya no está.
                       moverPuntero(oLoan.ListPrestamos, New Drawing.Rectangle(oLoan.ListPrestamos.ClientSize.Width - 20, oLoan.ListPrestamos.ClientSize.Height - 20, 1, 1))
                       Assert.Equal("H1", oLoan.ListPrestamos.Items(0).Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ReapartaPorEstadoYApartaSaldadosColectando()
        conPestana(Sub(oPTent, oLoan)
                       Dim rosa As Integer = cliente(oPTent, "Rosa", "Mena")
                       ' E1 is Atrasado and active, E2 is active, E3 is Saldado and Atrasado, and
                       ' E4 is Saldado and SaldadoIntimado. Only E1 and E2 appear in the active
                       ' list.
                       prestamo(oPTent, "E1", rosa, Sub(f) f.Estado = estadoDePrestamo.atrasado)
                       prestamo(oPTent, "E2", rosa)
                       prestamo(oPTent, "E3", rosa, Sub(f)
                                                       f.Etapa = etapaDePrestamo.Saldado
                                                       f.Estado = estadoDePrestamo.atrasado
                                                   End Sub)
                       prestamo(oPTent, "E4", rosa, Sub(f)
                                                       f.Etapa = etapaDePrestamo.Saldado
                                                       f.Estado = estadoDePrestamo.SaldadoIntimado
                                                   End Sub)
                       Assert.Equal("E1,E2", listar(oLoan, AddressOf oLoan.allContractsToolStripB.PerformClick))
                       ' Reapartar > Estados > Pendientes > Atrasado: E3 también está atrasado, pero no está cargado.
                       Assert.Equal("E1", listar(oLoan, AddressOf oLoan.ToolStripMenuItem24.PerformClick))
                       ' SaldadosColectando must return E4 but not E3, even though both are at
                       ' stage Saldado.
                       Assert.Equal("E4", listar(oLoan, AddressOf oLoan.SaldadosColectandoToolStripMenuItem.PerformClick))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ApartaPorSucursalRepFormaDePagoYCuotas()
        conPestana(Sub(oPTent, oLoan)
                       ' D1 is daily with 30 installments and belongs to the current employee. M1
                       ' is monthly with 12 installments and belongs to office 2. Closing the
                       ' branch combo and the representative combo with their current selections
                       ' must list only D1.
                       Dim empleadoID As Integer = oPTent.oConfig.curEmpleadoID
                       Dim rosa As Integer = cliente(oPTent, "Rosa", "Mena")
                       prestamo(oPTent, "D1", rosa, Sub(f)
                                                       f.FrecuenciaDePagos = FrecuenciaDePagos.Diario
                                                       f.CantidadDeCuotas = 30
                                                       f.EmpleadoID = empleadoID
                                                   End Sub)
                       prestamo(oPTent, "M1", rosa, Sub(f)
                                                       f.FrecuenciaDePagos = FrecuenciaDePagos.mensual
                                                       f.CantidadDeCuotas = 12
                                                       f.OficinaID = 2
                                                   End Sub)
                       Assert.Equal("D1", listar(oLoan, Sub() cerrarCombo(oLoan.cbxSucursalesToolStrip)))
                       Assert.Equal("D1", listar(oLoan, Sub() cerrarCombo(oLoan.cbxRepPrestamosToolStrip)))
                       Assert.Equal("D1", listar(oLoan, AddressOf oLoan.DiarioToolStripMenuItem.PerformClick))
                       Assert.Equal("M1", listar(oLoan, AddressOf oLoan.MensualToolStripMenuItem.PerformClick))
                       ' No loan is yearly, so this filter must return an empty string.
                       Assert.Equal("", listar(oLoan, AddressOf oLoan.AnualToolStripMenuItem1.PerformClick))
                       ' The installments filter asks for a count through a frmInput. Answering
                       ' "12" matches M1 and not D1's 30.
                       Using Prueba.contestar(entrar("12"))
                           Assert.Equal("M1", listar(oLoan, AddressOf oLoan.CuotasToolStripMenuItem1.PerformClick))
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub ReapartaLosContratosCargados()
        conPestana(Sub(oPTent, oLoan)
                       Dim rosa As Integer = cliente(oPTent, "Rosa", "Mena")
                       ' G1 has a guarantor and has collected 1200 of its estimated 1200, dated 10
                       ' March 2024. G2 has 8000 approved and 300 collected, dated June 2024. G3
                       ' has nothing collected, dated 20 March 2024.
                       prestamo(oPTent, "G1", rosa, Sub(f)
                                                       f.GaranteID = rosa
                                                       f.MontoCobrado = 1200
                                                       f.Fecha = New Date(2024, 3, 10)
                                                   End Sub)
                       prestamo(oPTent, "G2", rosa, Sub(f)
                                                       f.MontoAprobado = 8000
                                                       f.MontoCobrado = 300
                                                       f.Fecha = New Date(2024, 6, 10)
                                                   End Sub)
                       prestamo(oPTent, "G3", rosa, Sub(f) f.Fecha = New Date(2024, 3, 20))
                       Dim todos = Sub() Assert.Equal("G1,G2,G3", listar(oLoan, AddressOf oLoan.allContractsToolStripB.PerformClick))
                       todos()
                       Assert.Equal("G1", listar(oLoan, AddressOf oLoan.ConGaranteToolStripMenuItem.PerformClick))
                       todos()
                       Assert.Equal("G3", listar(oLoan, AddressOf oLoan.SinPagarToolStripMenuItem.PerformClick))
                       todos()
                       ' SinSaldar leaves out G1, whose collected 1200 equals its estimated 1200,
                       ' and keeps G2 and G3.
                       Assert.Equal("G2,G3", listar(oLoan, AddressOf oLoan.SinSaldarToolStripMenuItem.PerformClick))
                       Using Prueba.contestar(entrar("5000"))
                           todos()
                           ' With 5000 entered, only G2 (8000 approved, against 1000 for the
                           ' others) remains.
                           Assert.Equal("G2", listar(oLoan, AddressOf oLoan.MayorDeToolStripMenuItem.PerformClick))
                       End Using
                       Using Prueba.contestar(entrar("50"))
                           todos()
                           ' With 50 entered, only G1 remains. G1 has collected 1200 of 1200, G2
                           ' 300 of 1200, and G3 nothing.
                           Assert.Equal("G1", listar(oLoan, AddressOf oLoan.CobradoToolStripMenuItem.PerformClick))
                       End Using
                       ' Reapartar > Fecha: dos calendarios (desde y hasta) con el mismo formulario.
                       todos()
                       ' The Fecha filter opens two calendars, so contestar is not used. Instead,
                       ' a timer answers whichever frmCalendar is visible, taking the dates from
                       ' the queue: 1 March 2024 first, then 31 March 2024. That range holds G1
                       ' (the 10th) and G3 (the 20th), but not G2 (June).
                       Dim fechas As New Queue(Of Date)({New Date(2024, 3, 1), New Date(2024, 3, 31)})
                       Using oTimer As New Timer With {.Interval = 100}
                           AddHandler oTimer.Tick, Sub()
                                                       Dim oCal = Application.OpenForms.OfType(Of CoreBase.frmCalendar).FirstOrDefault(Function(f) f.Visible)
                                                       ' After both dates are used, later ticks do nothing.
                                                       ' The timer runs on the UI thread, so its ticks
                                                       ' arrive whenever messages are pumped.
                                                       If oCal Is Nothing OrElse fechas.Count = 0 Then Exit Sub
                                                       oCal.calMes.SetDate(fechas.Dequeue())
                                                       oCal.btnAceptar.PerformClick()
                                                   End Sub
                           oTimer.Start()
                           Assert.Equal("G1,G3", listar(oLoan, AddressOf oLoan.FechaToolStripMenuItem.PerformClick))
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub LaCarteraGuardaYCargaSusPrestamos()
        conPestana(Sub(oPTent, oLoan)
                       Dim rosa As Integer = cliente(oPTent, "Rosa", "Mena")
                       prestamo(oPTent, "C1", rosa)
                       prestamo(oPTent, "C2", rosa)
                       prestamo(oPTent, "C3", rosa)
                       ' Two Menu carteras are created for the current employee, and
                       ' updateCarterasBox fills the combos with them. Item 1 of the group combo
                       ' provides the cartera ID, which is used to check the database directly.
                       oLoan.oCartera.crearCartera("Ruta Norte", oPTent.oConfig.curEmpleadoID, tipoDeCarteras.Menu)
                       oLoan.oCartera.crearCartera("Ruta Sur", oPTent.oConfig.curEmpleadoID, tipoDeCarteras.Menu)
                       oLoan.updateCarterasBox(oLoan.oCartera.retrieveCarteras(tipoDeCarteras.Menu), True)
                       Dim grupoID As Integer = oLoan.GruoposPrestamosToolStripBox.ComboBox.Items(1).carteraIndex
                       ' Como el usuario: un clic en la lista de carteras y luego la elección.
                       Dim elegir = Sub(oCombo As ToolStripComboBox, indice As Integer)
                                        ' elegir clicks the combo before choosing an index, in the
                                        ' same order a user would.
                                        oCombo.PerformClick()
                                        oCombo.ComboBox.SelectedIndex = indice
                                    End Sub
                       listar(oLoan, AddressOf oLoan.allContractsToolStripB.PerformClick)
                       seleccionar(oLoan, "C1", "C3")
                       ' With C1 and C3 selected, choosing group 1 in the add box must store
                       ' exactly those two in the database. The group combo must then list them.
                       elegir(oLoan.ToolStripAddGrupoBox, 1)
                       Assert.Equal("C1,C3", String.Join(",", oPTent.oLoans.spPrestamosTA.spPrestamosAgrupados(grupoID, "es-DO").Select(Function(f) f.PrestamoID).OrderBy(Function(t) t)))
                       Assert.Equal("C1,C3", listar(oLoan, Sub() elegir(oLoan.GruoposPrestamosToolStripBox, 1)))

                       ' After C1 is taken out of group 1, index 0 of the group combo lists
                       ' nothing and index 1 lists only C3.
                       seleccionar(oLoan, "C1")
                       elegir(oLoan.ToolStripSubtractGrupoBox, 1)
                       Assert.Equal("", listar(oLoan, Sub() elegir(oLoan.GruoposPrestamosToolStripBox, 0)))
                       Assert.Equal("C3", listar(oLoan, Sub() elegir(oLoan.GruoposPrestamosToolStripBox, 1)))
                   End Sub)
    End Sub

    <Fact>
    Public Sub BalanceSeleccionYAbogadoAsignado()
        conPestana(Sub(oPTent, oLoan)
                       Dim rosa As Integer = cliente(oPTent, "Rosa", "Mena")
                       prestamo(oPTent, "B1", rosa)
                       ' B1's first installment of 600 fell due five days ago. The current balance
                       ' message must mention 600 and "1 préstamos".
                       primeraCuota(oPTent, 9001, "B1", 600, Today.AddDays(-5))
                       Prueba.mensajes.Clear()
                       Using Prueba.contestar(Function(oForm) False)
                           oLoan.BalanceCorrienteToolStripMenuItem.PerformClick()
                           ' DoEvents runs while the answering function is still in scope, so any
                           ' message raised during the click is handled inside it.
                           Application.DoEvents()
                       End Using
                       Assert.Contains(Prueba.mensajes, Function(m) m.Contains("Balance corriente") AndAlso m.Contains("600") AndAlso m.Contains("1 préstamos"))

                       Assert.Equal("B1", listar(oLoan, AddressOf oLoan.allContractsToolStripB.PerformClick))
                       seleccionar(oLoan, "B1")
                       ' FloadingButtons is private, so it is invoked by reflection once B1 is
                       ' selected. cmdCobros must become visible afterwards.
                       GetType(GarveLin.LoanControl).GetMethod("FloadingButtons", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oLoan, Nothing)
                       Assert.True(oLoan.cmdCobros.Visible)

                       ' The new lawyer's ID comes back from InsertEmpleado, and loadTeams reloads
                       ' the lists so the lawyer appears in AsignarAbogadoComboBox.
                       Dim abogadoID As Integer = oPTent.oLoans.spEmpleadosTA.InsertEmpleado("Lic.", "Sosa", RecursoRol.usrAbogadoJuris, 1, "")
                       oLoan.loadTeams()
                       Using Prueba.contestar(Function(oForm) False)
                           ' The index goes to -1 before the click and to 0 after it, so choosing
                           ' index 0 is a real change even if it was already selected. The lawyer
                           ' at index 0 must then be stored as B1's FirmaLegalID.
                           oLoan.AsignarAbogadoComboBox.ComboBox.SelectedIndex = -1
                           oLoan.AsignarAbogadoComboBox.PerformClick()
                           oLoan.AsignarAbogadoComboBox.ComboBox.SelectedIndex = 0
                       End Using
                       Assert.Equal(abogadoID, oPTent.oLoans.retrievePrestamoRow("B1").FirmaLegalID)
                   End Sub)
    End Sub

End Class
