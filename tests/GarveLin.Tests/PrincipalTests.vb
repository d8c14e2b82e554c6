Imports Config
Imports CoreDB

''' <summary>La ventana principal después de entrar: sus partes, relojes, menús y respaldos.</summary>
Public Class PrincipalTests

    ''' <summary>Abre la ventana principal y la oculta y desecha al final (cerrarla termina el programa).</summary>
    Private Sub conVentana(probar As Action(Of GarveLin.frmPresTent))
        ' Logs in and returns the main window; its login form stays reachable through oLogin.
        Dim oPTent As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Try
            probar(oPTent)
        Finally
            ' The main window is hidden and disposed, never closed, then its login form is
            ' disposed too.
            oPTent.Hide()
            oPTent.Dispose()
            oPTent.oLogin.Dispose()
        End Try
    End Sub

    ''' <summary>Mientras dure, contesta Sí a cada MessageBox y acepta cada frmInput tal como viene (o con los textos dados, en orden).</summary>
    Private Class ContestarSi
        Implements IDisposable
        ''' <summary>
        ''' A WinForms timer ticks on the UI thread, and a modal dialog runs its own message loop,
        ''' so ticks keep coming while the test waits inside ShowDialog.
        ''' </summary>
        Private WithEvents oTimer As New Timer With {.Interval = 100}
        ''' <summary>
        ''' Texts for frmInput dialogs, used in the order the dialogs appear.
        ''' </summary>
        Private textos As Queue(Of String)
        ''' <summary>Atiende las demás ventanas modales (listas, diálogos) que se muestran.</summary>
        Public elegir As Action(Of Form)
        ''' <summary>
        ''' Any number of texts; with none, each frmInput is accepted with the text it already
        ''' shows.
        ''' </summary>
        Public Sub New(ParamArray textos() As String)
            Me.textos = New Queue(Of String)(textos)
            oTimer.Start()
        End Sub
        Private Sub oTimer_Tick(sender As Object, e As EventArgs) Handles oTimer.Tick
            ' Works on a copy of OpenForms because answering a dialog closes it and changes the
            ' live collection.
            For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not oForm.Modal Then Continue For
                ' Forms whose type name contains MessageBox get DialogResult Yes, which ends their
                ' modal loop.
                If oForm.GetType().Name.Contains("MessageBox") Then
                    oForm.DialogResult = DialogResult.Yes
                ElseIf TypeOf oForm Is CoreBase.frmInput Then
                    ' Once the queue is empty, frmInput is accepted as it stands.
                    If textos.Count > 0 Then CType(oForm, CoreBase.frmInput).txtMonto.Text = textos.Dequeue()
                    CType(oForm, CoreBase.frmInput).btnAceptar.PerformClick()
                ElseIf elegir IsNot Nothing AndAlso oForm.Visible Then
                    elegir(oForm)
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Stops the timer, and with it all further answers.
            oTimer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Raises the timer's protected OnTick through reflection, running its Tick handler at once
    ''' instead of waiting for the interval.
    ''' </summary>
    Private Shared Sub tick(oTimer As Timer)
        GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oTimer, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub LaVentanaAbreUnidaASusPartesYSusRelojes()
        conVentana(Sub(oPTent)
                       Assert.True(oPTent.progLoaded)
                       Assert.Contains("Financiera Prueba", oPTent.Text)
                       ' Without a license the plan allows at most 25 loans.
                       Assert.Equal(GarveLin.PlanControl.prestamosMaximos, 25)
                       Assert.Contains("Sin licencia", oPTent.oPlanControl.licenciaCorriente)
                       ' Con la letra del diseño (src/fonts.conf) la ventana cabe en la pantalla y la pestaña de
                       ' préstamos muestra sus dos botones y el recuadro Atrasado En enteros.
                       Assert.InRange(oPTent.Width, 1, Screen.PrimaryScreen.Bounds.Width)
                       Dim oLoan As GarveLin.LoanControl = oPTent.ManageLoan
                       ' Each control's screen rectangle must lie fully inside LoanControl's; the
                       ' control's Name is the failure message, so a failure names the control
                       ' that is clipped.
                       For Each oParte As Control In {oLoan.btnManejarPrestamos, oLoan.btnGestionarPrestamos, oLoan.grpAtrasado}
                           Assert.True(oLoan.RectangleToScreen(oLoan.ClientRectangle).Contains(oParte.RectangleToScreen(oParte.ClientRectangle)), oParte.Name)
                       Next
                       Assert.True(oPTent.UsuarioToolStripMenuItem.DropDownItems.Count > 4)
                       Assert.Equal("Cambiar Clave", oPTent.CambiarClaveToolStripMenuItem.Text)
                       ' El menú Inicio y los botones de Inicio llevan a su pestaña.
                       oPTent.InicioToolStripMenuItem.PerformClick()
                       ' The Inicio menu item selects tab index 7. Inicio is selected again before
                       ' Contabilidad because btnSeguros has just moved to another tab.
                       Assert.Equal(7, oPTent.tabFrame.SelectedIndex)
                       oPTent.oInicioControl.btnSeguros.PerformClick()
                       Assert.Same(oPTent.TabSeguros, oPTent.tabFrame.SelectedTab)
                       oPTent.InicioToolStripMenuItem.PerformClick()
                       oPTent.oInicioControl.btnContabilidad.PerformClick()
                       Assert.Equal(5, oPTent.tabFrame.SelectedIndex)
                       ' tmrFileManager hace el arreglo de los recibos una vez y lo anota en el parámetro 76.
                       Assert.True(oPTent.tmrFileManager.Enabled)
                       ' One forced tick does the receipt work, and the result is read back as
                       ' "True" from parameter 76.
                       tick(oPTent.tmrFileManager)
                       Assert.Equal("True", oPTent.oLoans.spParametrosTA.spParametroID(76))
                       ' Info de Sistema usa la base de datos de la sesión (antes oDataBase era Nothing).
                       Dim baseMostrada As String = Nothing
                       Using Prueba.contestar(Function(oForm)
                                                  If TypeOf oForm Is Debug.frmACerca Then baseMostrada = CType(oForm, Debug.frmACerca).lblDBName.Text
                                                  Return False
                                              End Function)
                           oPTent.ACercaDeToolStripMenuItem.PerformClick()
                       End Using
                       Assert.Equal(curConf.baseDeDatos, baseMostrada)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LasCarterasSeCreanYSeRenombranDesdeGrupos()
        conVentana(Sub(oPTent)
                       oPTent.ToolStripCrearGrupoTxt.TextBox.Text = "Ruta Norte"
                       ' The test database has no other portfolio of this type, so saving fills
                       ' the rename list with exactly this one.
                       oPTent.GuardarToolStripMenuItem.PerformClick()
                       Assert.Equal(1, oPTent.ToolStripRenombrarBox.ComboBox.Items.Count)
                       oPTent.ToolStripRenombrarBox.ComboBox.SelectedIndex = 0
                       oPTent.ToolStripRenombrarTxt.TextBox.Text = "Ruta Sur"
                       oPTent.RenombrarToolStripMenuItem.PerformClick()
                       ' El aviso nombra la cartera anterior, no la que quedó elegida después de recargar.
                       Assert.Contains("""Ruta Norte"" ha sido renambrada a Ruta Sur", oPTent.statusText.Text)
                       ' Reads the first Menu-type portfolio back from the database to see the new
                       ' name.
                       Assert.Equal("Ruta Sur", oPTent.ManageLoan.oCartera.retrieveCarteras(coreTypes.tipoDeCarteras.Menu)(0).ToString)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ModoDeGestionAplicaLasAutorizacionesDelCargoEnLaVentana()
        conVentana(Sub(oPTent)
                       ' A new employee with Cargo 2, given two authorizations below and saved
                       ' through the table adapter's Update.
                       Dim empleadoID As Integer = oPTent.oLoans.spEmpleadosTA.InsertEmpleado("Luis", "Gómez", 2, 1, "luis@example.com")
                       Dim oTabla As New RecursosHDS.spAutorizacionesDataTable
                       For Each funcion As coreTypes.Funciones In {coreTypes.Funciones.accesoMultisucursal, coreTypes.Funciones.gestionarDatos}
                           Dim oFila As RecursosHDS.spAutorizacionesRow = oTabla.NewspAutorizacionesRow()
                           oFila.EmpleadoID = empleadoID
                           oFila.Funcion = funcion
                           oTabla.AddspAutorizacionesRow(oFila)
                       Next
                       oPTent.oLoans.spAutorizacionesTA.Update(oTabla)
                       ' The session now acts as that employee.
                       curConf.curEmpleadoCargo = 2
                       curConf.curEmpleadoID = empleadoID
                       ' Both are reset, so the assertions after the dialog show that Modo de
                       ' gestión set them from the authorizations.
                       oPTent.accesoMultisucursal = False
                       oPTent.DatosToolStripMenuItem.Enabled = False
                       Using Prueba.contestar(Function(oForm) False)
                           oPTent.ModoDeGestionToolStripMenuItem.PerformClick()
                       End Using
                       ' En el hilo de la ventana y al volver del diálogo, con la Funcion de acceso multisucursal.
                       Assert.True(oPTent.DatosToolStripMenuItem.Enabled)
                       Assert.True(oPTent.accesoMultisucursal)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RespaldarYRestaurarDatosDevuelvenLaEmpresaAlRespaldo()
        conVentana(Sub(oPTent)
                       ' "Antes" exists before the backup and "Después" only after it, so the
                       ' restore must leave "Antes" alone.
                       oPTent.ManageLoan.oCartera.crearCartera("Antes", curConf.curEmpleadoID, coreTypes.tipoDeCarteras.Menu)
                       Using Prueba.contestar(Function(oForm) False)
                           oPTent.RespaldarDatosToolStripMenuItem.PerformClick()
                       End Using
                       ' Exactly one backup file, and it holds the data of table spgrupos as a
                       ' COPY block.
                       Dim creados() As String = Respaldos.backuPTent.respaldosCreados()
                       Assert.Single(creados)
                       Assert.Contains("copy public.spgrupos", IO.File.ReadAllText(creados(0)).ToLower)
                       oPTent.ManageLoan.oCartera.crearCartera("Después", curConf.curEmpleadoID, coreTypes.tipoDeCarteras.Menu)
                       ' ContestarSi answers Yes to the restore's confirmations.
                       Using New ContestarSi
                           oPTent.RestaurarDatosToolStripMenuItem.PerformClick()
                       End Using
                       Dim carteras = oPTent.ManageLoan.oCartera.retrieveCarteras(coreTypes.tipoDeCarteras.Menu)
                       Assert.Equal({"Antes"}, carteras.Select(Function(c) c.ToString).ToArray)
                       ' Después de restaurar se sigue escribiendo: las secuencias quedaron al día.
                       oPTent.ManageLoan.oCartera.crearCartera("Nueva", curConf.curEmpleadoID, coreTypes.tipoDeCarteras.Menu)
                       Assert.Equal(2, oPTent.ManageLoan.oCartera.retrieveCarteras(coreTypes.tipoDeCarteras.Menu).Length)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LosServiciosYLaLicenciaQuedanSinPagarYSinActivar()
        conVentana(Sub(oPTent)
                       Prueba.mensajes.Clear()
                       Using Prueba.contestar(Function(oForm) False)
                           ' Each of the three items leaves a message, and the window stays
                           ' visible after all of them.
                           oPTent.ExtenderCapacidadToolStripMenuItem.PerformClick()
                           oPTent.AsistenciaRemotaToolStripMenuItem.PerformClick()
                           oPTent.ActualizarConParcheToolStripMenuItem.PerformClick()
                       End Using
                       Assert.Contains(Prueba.mensajes, Function(m) m.Contains("no fue pagada") And m.Contains("no ha sido activado"))
                       Assert.Contains(Prueba.mensajes, Function(m) m.Contains("asistencia remota no está disponible"))
                       Assert.Contains(Prueba.mensajes, Function(m) m.Contains("necesitan una licencia"))
                       Assert.True(oPTent.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RespaldosFTPAvisaCuandoElServidorNoContesta()
        conVentana(Sub(oPTent)
                       curConf.servidorFTP = "127.0.0.1"
                       ' Port 1 on loopback, where the test expects no server to answer, so the
                       ' upload cannot connect.
                       curConf.puertoFTP = 1
                       Prueba.mensajes.Clear()
                       Using Prueba.contestar(Function(oForm) False)
                           oPTent.RespaldosFTPToolStripMenuItem.PerformClick()
                       End Using
                       ' El respaldo queda hecho en la carpeta aunque no se haya podido subir.
                       Assert.Single(Respaldos.backuPTent.respaldosCreados())
                       Assert.DoesNotContain(Prueba.mensajes, Function(m) m.Contains("ha sido enviado"))
                       Assert.True(IO.File.Exists(IO.Path.Combine(curConf.dataDir, "debugLog.txt")))
                   End Sub)
    End Sub

    <Fact>
    Public Sub LasConfiguracionesDeEmpresaSeGuardanEnParametros()
        conVentana(Sub(oPTent)
                       ' The first frmInput gets the holiday list and the second the new cost
                       ' type, in the same order as the two clicks.
                       Using New ContestarSi("2026-12-25, 2027-01-01", "Tasación")
                           oPTent.DiasFeriadosToolStripMenuItem.PerformClick()
                           oPTent.TipoDeCostosToolStripMenuItem.PerformClick()
                       End Using
                       ' Stored joined by commas, with the spaces after them removed.
                       Assert.Equal("2026-12-25,2027-01-01", oPTent.oLoans.downloadParametro(coreTypes.Parametros.diasFestivos))
                       ' Al iniciar se cargan en el calendario de los préstamos: el 25 no es día hábil.
                       oPTent.oLoans.oLoans.diasFestivos.Clear()
                       oPTent.cargarDiasFestivos()
                       Assert.True(oPTent.oLoans.esDiaFestivo(#12/25/2026#))
                       Assert.Contains("Tasación", oPTent.oLoans.spTipoDeCostosTA.spTipoDeCostos().Select(Function(t) t.TipoDeCosto))
                       ' Opciones: el valor cambiado en la tabla se guarda en su parámetro.
                       Using Prueba.contestar(Function(oForm)
                                                  Dim oOpciones = TryCast(oForm, PresTion.frmPresTion)
                                                  If oOpciones Is Nothing Then Return False
                                                  ' The row is found by the parameter's position in
                                                  ' frmPresTion.opciones, so the grid rows follow that
                                                  ' array's order; column 1 holds the value, and
                                                  ' guardar is called directly.
                                                  oOpciones.gridOpciones.Rows(Array.IndexOf(PresTion.frmPresTion.opciones, coreTypes.Parametros.cantidadPrestamosMaximos)).Cells(1).Value = "3"
                                                  oOpciones.guardar()
                                                  Return False
                                              End Function)
                           oPTent.OpcionesToolStripMenuItem.PerformClick()
                       End Using
                       Assert.Equal("3", oPTent.oLoans.downloadParametro(coreTypes.Parametros.cantidadPrestamosMaximos))
                       ' Documentos: el modelo del contrato muestra Cerrar dentro de su ventana, y Cerrar la cierra.
                       Dim cerrarVisible As Boolean = False
                       Using New ContestarSi() With {.elegir = Sub(oForm)
                                                                   Dim oModelo = TryCast(oForm, Documentos.frmDocuments)
                                                                   If oModelo Is Nothing Then Return
                                                                   ' Cerrar is treated as visible when its bounds fit
                                                                   ' inside the client area of pnlBotones.
                                                                   cerrarVisible = oModelo.pnlBotones.ClientRectangle.Contains(oModelo.cmdCerrar.Bounds)
                                                                   oModelo.cmdCerrar.PerformClick()
                                                               End Sub}
                           oPTent.DocumentosToolStripMenuItem.PerformClick()
                       End Using
                       Assert.True(cerrarVisible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LosUsuariosSeAgreganSeBorranYSuClaveSeEnviaPorCorreo()
        conVentana(Sub(oPTent)
                       ' Agregar Usuario: el empleado elegido en la lista, el usuario y la clave; el correo es el del empleado.
                       Using New ContestarSi("pedro", "clave1") With {.elegir = Sub(f)
                                                                                 CType(f, CoreBase.frmItemList).txtBuscar.Text = "1"
                                                                                 CType(f, CoreBase.frmItemList).btnAceptar.PerformClick()
                                                                             End Sub}
                           oPTent.AgregarUsuarioToolStripMenuItem.PerformClick()
                       End Using
                       Dim oPedro = oPTent.oLogin.oDataBase.spUsuariosTA.spUsuario("pedro")(0)
                       Assert.Equal("clave1", oPedro.Clave)
                       ' The address is the chosen employee's, not one typed for the user.
                       Assert.Equal("ana@example.com", oPedro.Correo)
                       ' Inserted straight into the table, so there is a second user whose
                       ' password can be mailed and who can be deleted.
                       oPTent.oLogin.oDataBase.spUsuariosTA.Insert("luis", "secreta", 1, "luis@example.com")
                       ' Un servidor SMTP mínimo que guarda lo que recibe.
                       Dim oServidor As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                       oServidor.Start()
                       curConf.servidorSMTP = "127.0.0.1"
                       curConf.puertoSMTP = CType(oServidor.LocalEndpoint, Net.IPEndPoint).Port
                       Dim recibido As New Text.StringBuilder
                       Dim oHilo As New Threading.Thread(Sub()
                                                             Using oCliente = oServidor.AcceptTcpClient(), oFlujo = oCliente.GetStream(),
                                                                   oLector As New IO.StreamReader(oFlujo), oEscritor As New IO.StreamWriter(oFlujo) With {.AutoFlush = True, .NewLine = vbCrLf}
                                                                 oEscritor.WriteLine("220 prueba")
                                                                 Dim enDatos As Boolean = False
                                                                 Do
                                                                     Dim linea As String = oLector.ReadLine()
                                                                     If linea Is Nothing Then Exit Do
                                                                     recibido.AppendLine(linea)
                                                                     ' Inside DATA, only the lone "." line gets an
                                                                     ' answer; QUIT gets 221 and ends the session.
                                                                     If enDatos Then
                                                                         If linea = "." Then enDatos = False : oEscritor.WriteLine("250 ok")
                                                                     ElseIf linea.StartsWith("DATA") Then
                                                                         enDatos = True : oEscritor.WriteLine("354 datos")
                                                                     ElseIf linea.StartsWith("QUIT") Then
                                                                         oEscritor.WriteLine("221 adios") : Exit Do
                                                                     Else
                                                                         oEscritor.WriteLine("250 ok")
                                                                     End If
                                                                 Loop
                                                             End Using
                                                         End Sub)
                       oHilo.Start()
                       ' "luis" is typed as the user name; the password goes to luis's stored
                       ' address.
                       Using New ContestarSi("luis")
                           oPTent.EmailParaClaveToolStripMenuItem.PerformClick()
                       End Using
                       ' Waits up to 5 seconds for the session to end, then stops listening.
                       oHilo.Join(5000)
                       oServidor.Stop()
                       Assert.Contains("RCPT TO:<luis@example.com>", recibido.ToString)
                       Assert.Contains("Clave: secreta", recibido.ToString)
                       ' El usuario de la sesión no se borra; otro sí.
                       Using New ContestarSi(curConf.curUsuario, "luis")
                           oPTent.BorrarUsuarioToolStripMenuItem.PerformClick()
                           oPTent.BorrarUsuarioToolStripMenuItem.PerformClick()
                       End Using
                       Assert.Single(oPTent.oLogin.oDataBase.spUsuariosTA.spUsuario(curConf.curUsuario))
                       Assert.Empty(oPTent.oLogin.oDataBase.spUsuariosTA.spUsuario("luis"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub PagosYGarantiasSeImportanDeUnCSV()
        conVentana(Sub(oPTent)
                       Dim oLoans As ProBase.loanDocuments = oPTent.oLoans
                       Dim oClientes As New ClientesDS.spClientesDataTable
                       Dim oCliente As ClientesDS.spClientesRow = oClientes.NewspClientesRow()
                       oCliente.Nombres = "Rosa" : oCliente.Apellidos = "Díaz"
                       oClientes.AddspClientesRow(oCliente)
                       ' Updating a single new row inserts it; the generated ClienteID is then
                       ' read back by searching the name.
                       oLoans.spClientesTA.Update(oCliente)
                       Dim clienteID As Integer = oLoans.spClientesTA.spClientesBuscarNombres("Rosa")(0).ClienteID
                       Dim oPrestamos As New prestamosDS.spPrestamosDataTable
                       Dim p As prestamosDS.spPrestamosRow = oPrestamos.NewspPrestamosRow()
                       ' A loan of 1000 in one installment, active, dated a month back, with that
                       ' installment due on the current date.
                       p.PrestamoID = "001-000009" : p.ClienteID = clienteID : p.MontoAprobado = 1000 : p.MontoPorPagos = 1000 : p.CantidadDeCuotas = 1
                       p.Etapa = coreTypes.etapaDePrestamo.Activo : p.Fecha = oLoans.currentDate.AddMonths(-1)
                       oPrestamos.AddspPrestamosRow(p)
                       oLoans.spPrestamosTA.Update(p)
                       Dim oCuotas As New prestamosDS.spCuotasDataTable
                       Dim c As prestamosDS.spCuotasRow = oCuotas.NewspCuotasRow()
                       c.PrestamoID = p.PrestamoID : c.Numero = 1 : c.TipoDeCuota = coreTypes.TipoDeCuota.Cuota : c.Fecha = oLoans.currentDate : c.FechaInicio = p.Fecha : c.Monto = 1000 : c.Principal = 1000
                       oCuotas.AddspCuotasRow(c)
                       oLoans.spCuotasTA.Update(oCuotas)
                       Dim pagos As String = IO.Path.Combine(curConf.dataDir, "pagos.csv"), garantias As String = IO.Path.Combine(curConf.dataDir, "garantias.csv")
                       ' Payments are separated by semicolons. One row names the loan and one
                       ' names a loan id that does not exist, so only 400.50 is collected.
                       IO.File.WriteAllText(pagos, "Prestamo;Monto" & vbLf & p.PrestamoID & ";400.50" & vbLf & "999-1;10" & vbLf)
                       ' Guarantees are separated by commas; the row for client 0 is not imported,
                       ' so only Nevera is stored, at 15000 per unit.
                       IO.File.WriteAllText(garantias, "Cliente,Articulo,Cantidad,Valor" & vbLf & clienteID & ",Nevera,1,15000" & vbLf & "0,Mesa,1,5" & vbLf)
                       Prueba.mensajes.Clear()
                       ' Both file paths are queued in click order for the two frmInput prompts.
                       Using New ContestarSi(pagos, garantias)
                           oPTent.ToolStripMenuItem47.PerformClick()
                           oPTent.ImportarGarantíasToolStripMenuItem.PerformClick()
                       End Using
                       Assert.Equal(400.5D, oLoans.retrievePrestamoRow(p.PrestamoID).MontoCobrado)
                       Dim oGarantias = oLoans.spGarantiasTA.spGarantiasClienteID(clienteID)
                       Assert.Equal({"Nevera"}, oGarantias.Select(Function(g) g.Articulo).ToArray)
                       Assert.Equal(15000D, oGarantias(0).ValorUnidad)
                   End Sub)
    End Sub

    ''' <summary>Elige el primer renglón de la lista de la ventana y la acepta.</summary>
    Private Shared Sub elegirPrimero(oForm As Form)
        ' Looks only at the form's direct controls. With no list, or an empty one, the form is
        ' closed instead of accepted.
        Dim oLista As ListView = oForm.Controls.OfType(Of ListView)().FirstOrDefault()
        If oLista Is Nothing OrElse oLista.Items.Count = 0 Then oForm.Close() : Exit Sub
        oLista.Items(0).Selected = True
        CType(oForm.AcceptButton, Button).PerformClick()
    End Sub

    <Fact>
    Public Sub LasSolicitudesSometidasSeManejanYSeAprueban()
        conVentana(Sub(oPTent)
                       Dim oClientes As New ClientesDS.spClientesDataTable
                       ' A single new client, so elegirPrimero's first row is Rosa Díaz.
                       oClientes.AddspClientesRow(oClientes.NewspClientesRow())
                       oClientes(0).Nombres = "Rosa" : oClientes(0).Apellidos = "Díaz"
                       oPTent.oLoans.spClientesTA.Update(oClientes(0))
                       Dim oSolicitudes As New cobrosDSTableAdapters.spSolicitudesEstatusTableAdapter
                       ' Sin solicitudes sometidas, el aviso dice cuáles faltan.
                       Prueba.mensajes.Clear()
                       ' With nothing submitted, the menu item only reports that there are no
                       ' submitted requests.
                       Using Prueba.contestar(Function(oForm) False)
                           oPTent.ManejarSolicitudesToolStripMenuItem.PerformClick()
                       End Using
                       Assert.Contains("No hay solicitudes sometidas para gestionar.", Prueba.mensajes)
                       ' "2500" answers the amount prompt and elegirPrimero picks the client; a
                       ' single submitted request results.
                       Using New ContestarSi("2500") With {.elegir = AddressOf elegirPrimero}
                           oPTent.PréstamoToolStripMenuItem.PerformClick()
                           Dim oSometida = Assert.Single(oSolicitudes.spSolicitudesEstatus(coreTypes.estadoDeSolicitud.Sometidas))
                           Assert.Equal(2500D, oSometida.Monto)
                           Assert.Equal("Rosa Díaz", oSometida.SolicitudCliente)
                           ' Sí la aprueba: pasa a las aprobadas que Agregar Préstamo ofrece.
                           oPTent.ManejarSolicitudesToolStripMenuItem.PerformClick()
                       End Using
                       Assert.Empty(oSolicitudes.spSolicitudesEstatus(coreTypes.estadoDeSolicitud.Sometidas))
                       Assert.Single(oSolicitudes.spSolicitudesEstatus(coreTypes.estadoDeSolicitud.Aprovadas))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ReasignarPasaLosPrestamosElegidosAOtroRepYOtroEncargado()
        conVentana(Sub(oPTent)
                       ' Luis becomes the new representative and manager. Both loans start with
                       ' the session employee in both roles.
                       Dim luisID As Integer = oPTent.oLoans.spEmpleadosTA.InsertEmpleado("Luis", "Gómez", 2, 1, "luis@example.com")
                       Dim oPrestamos As New prestamosDS.spPrestamosDataTable
                       For Each id As String In {"R-1", "R-2"}
                           Dim p As prestamosDS.spPrestamosRow = oPrestamos.NewspPrestamosRow()
                           p.PrestamoID = id : p.ClienteID = 1 : p.EmpleadoID = curConf.curEmpleadoID : p.DirectorID = curConf.curEmpleadoID
                           oPrestamos.AddspPrestamosRow(p)
                           oPTent.oLoans.spPrestamosTA.Update(p)
                       Next
                       ' Replaces the loan list with a single selected item, R-1, before each
                       ' click, so only R-1 is reassigned.
                       Dim elegirR1 = Sub()
                                          oPTent.ManageLoan.ListPrestamos.Items.Clear()
                                          oPTent.ManageLoan.ListPrestamos.Items.Add("R-1").Selected = True
                                      End Sub
                       ' frmAssign elige el representante; frmItemList, el encargado.
                       Using New ContestarSi With {.elegir = Sub(oForm)
                                                                  Dim oAsignar = TryCast(oForm, ProBase.frmAssign)
                                                                  If oAsignar Is Nothing Then
                                                                      Dim oLista = CType(oForm, CoreBase.frmItemList)
                                                                      oLista.itemListView.Items.Cast(Of ListViewItem).First(Function(i) i.Text = CStr(luisID)).Selected = True
                                                                      oLista.btnAceptar.PerformClick()
                                                                  Else
                                                                      oAsignar.cbxEmpleados.SelectedItem = oAsignar.cbxEmpleados.Items.Cast(Of KeyValuePair(Of Integer, String)).First(Function(k) k.Key = luisID)
                                                                      oAsignar.btnAsignar.PerformClick()
                                                                  End If
                                                              End Sub}
                           elegirR1()
                           oPTent.ReasignarRepToolStripMenuItem.PerformClick()
                           elegirR1()
                           oPTent.ReasignarSuperiorToolStripMenuItem.PerformClick()
                       End Using
                       Dim r1 = oPTent.oLoans.retrievePrestamoRow("R-1"), r2 = oPTent.oLoans.retrievePrestamoRow("R-2")
                       ' R-1 now has Luis as both EmpleadoID and DirectorID, while R-2 keeps the
                       ' session employee in both.
                       Assert.Equal({luisID, luisID}, {r1.EmpleadoID, r1.DirectorID})
                       Assert.Equal({curConf.curEmpleadoID, curConf.curEmpleadoID}, {r2.EmpleadoID, r2.DirectorID})
                   End Sub)
    End Sub

End Class
