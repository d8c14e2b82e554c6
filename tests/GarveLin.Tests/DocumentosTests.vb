Imports CoreDB
Imports coreTypes

''' <summary>
''' Los documentos del préstamo desde el menú de la lista de préstamos: contratos, avisos,
''' documentos personalizados, copias digitales y mensajes (buzón de salida).
''' </summary>
Public Class DocumentosTests

    ''' <summary>
    ''' Loan code shared by the setup, the document lookup and the expected texts. Document file
    ''' names, the copies folder and phrases such as "préstamo No. P-0001" all depend on it.
    ''' </summary>
    Private Const prestamoID As String = "P-0001"

    ' Una clienta con celular y un préstamo de 12 cuotas de 1,100.00 (la primera el 5/4/2024, ya
    ' vencidas), mostrado y enfocado en la lista de préstamos como lo deja un clic.
    Private Function prepararPrestamo() As GarveLin.frmPresTent
        ' The loan-documents object of this window is the one the menu actions read, so the rows
        ' below are written through it.
        Dim PTent As GarveLin.frmPresTent = Prueba.iniciarSesion()
        Dim oLoans As ProBase.loanDocuments = PTent.oLoans
        Dim clienteID As Integer = Prueba.nuevoCliente(oLoans, "Marta", "Reyes Gil")

        Dim oTelefonos As New ContactsDS.spTelefoniaDataTable
        Dim oTelefono As ContactsDS.spTelefoniaRow = oTelefonos.NewspTelefoniaRow()
        ' The client's mobile number. The WhatsApp test expects its digits without dashes,
        ' 8095550101, in the outbox file name and in the "Para:" line.
        oTelefono.EntidadID = clienteID : oTelefono.Entidad = Entidades.Clientes : oTelefono.Numero = "809-555-0101"
        oTelefono.Tipo = EstadoTelefonico.celular : oTelefono.Estado = 1
        oTelefonos.AddspTelefoniaRow(oTelefono)
        ' The row is added to its table before Update so that the adapter treats it as a new row
        ' to insert.
        Call New ContactsDSTableAdapters.spTelefoniaTableAdapter().Update(oTelefono)

        Dim oPrestamos As New prestamosDS.spPrestamosDataTable
        Dim p As prestamosDS.spPrestamosRow = oPrestamos.NewspPrestamosRow()
        ' The tests expect amounts in the RD$12,000.00 form. The notification date is also checked
        ' under the es-DO culture.
        p.PrestamoID = prestamoID : p.ClienteID = clienteID : p.Moneda = "es-DO"
        ' Twelve payments of 1,100 make 13,200. That estimated total is the balance the notice,
        ' the balance offer (13,200 − 10,000 = 3,200 discount) and the WhatsApp message expect.
        p.MontoPrestamo = 12000 : p.MontoAprobado = 12000 : p.MontoPorPagos = 1100 : p.MontoEstimadoAlTermino = 13200
        p.CantidadDeCuotas = 12 : p.Interes = 2 : p.Termino = 12 : p.FrecuenciaDePagos = FrecuenciaDePagos.Mensual
        ' The loan starts on 5/3/2024. With AddMonths(n), the first payment falls on 5/4/2024 and
        ' the twelfth on 5/3/2025, the two dates the contract test looks for.
        p.Fecha = New Date(2024, 3, 5) : p.FechaInicioDeIncurrimiento = p.Fecha
        ' Starting status for the menu actions. They move it later to enIntimacion, embargando,
        ' embargado, enNotificacion or notificado.
        p.Estado = estadoDePrestamo.atrasado : p.Etapa = etapaDePrestamo.Activo : p.EmpleadoID = 1 : p.DirectorID = 1
        oPrestamos.AddspPrestamosRow(p)
        oLoans.spPrestamosTA.Update(p)
        Dim oCuotas As New prestamosDS.spCuotasDataTable
        ' Each payment is 1,000 of principal plus 100 of interest, and its period starts one month
        ' before its due date. All twelve fall before the run date, which gives the "12 cuota(s)
        ' vencida(s)" in the notice.
        For n As Integer = 1 To 12
            Dim c As prestamosDS.spCuotasRow = oCuotas.NewspCuotasRow()
            c.PrestamoID = prestamoID : c.Numero = n : c.TipoDeCuota = TipoDeCuota.Cuota
            c.Fecha = p.Fecha.AddMonths(n) : c.FechaInicio = c.Fecha.AddMonths(-1)
            c.Monto = 1100 : c.Principal = 1000 : c.Interes = 100
            oCuotas.AddspCuotasRow(c)
        Next
        ' The whole table is passed, so all twelve new rows are inserted in one call.
        oLoans.spCuotasTA.Update(oCuotas)

        ' The menu handlers act on the focused loan. The seizure test clears this list to see what
        ' they do without one.
        Prueba.mostrarPrestamos(PTent.ManageLoan, clienteID)
        Return PTent
    End Function

    ' Cierra la ventana principal y la de acceso que la abrió.
    Private Sub cerrar(PTent As GarveLin.frmPresTent)
        ' The login window is read from the main window before that window is disposed, then
        ' disposed after it.
        Dim oLogin As GarveLin.frmLogin = PTent.oLogin
        PTent.Dispose()
        oLogin.Dispose()
    End Sub

    ' Un clic en el menú, atendiendo con responder las ventanas que abre.
    Private Sub clic(oItem As ToolStripItem, Optional responder As Func(Of Form, Boolean) = Nothing)
        ' Messages are cleared first, so the assertions after the click see only what this click
        ' produced.
        Prueba.mensajes.Clear()
        Dim vistas As New List(Of Form)
        ' Every window opened during the click is recorded. When there is no responder, or it
        ' returns False, the window is left to be closed unattended.
        Using Prueba.contestar(Function(oForm)
                                   vistas.Add(oForm)
                                   Return responder IsNot Nothing AndAlso responder(oForm)
                               End Function)
            oItem.PerformClick()
            ' Three rounds of message processing with 50 ms pauses, about 150 ms in all, let the
            ' click's windows and queued work finish before the hook is removed.
            For i As Integer = 1 To 3
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Next
        End Using
        ' Se liberan aquí: el finalizador de Mono de una ventana con dueño falla si el dueño ya se liberó.
        vistas.ForEach(Sub(oForm) oForm.Dispose())
    End Sub

    ' Un responder que atiende con la acción las ventanas de tipo T y cierra las demás.
    Private Function atender(Of T As Form)(accion As Action(Of T)) As Func(Of Form, Boolean)
        ' Returning True only after the action has run marks the window as attended. Windows of
        ' any other type return False.
        Return Function(oForm As Form)
                   If Not TypeOf oForm Is T Then Return False
                   accion(CType(oForm, T))
                   Return True
               End Function
    End Function

    ' El documento más reciente del préstamo cuyo nombre empieza por el título.
    Private Function documento(titulo As String) As String
        ' Generated documents live in Documentos/Prestamos/P-0001 under the data folder.
        Dim carpeta As String = IO.Path.Combine(Config.curConf.dataDir, "Documentos", "Prestamos", prestamoID)
        ' Names must match "title P-0001*", and the last name in sort order is read. If nothing
        ' matches, Last throws and the test fails here.
        Dim archivo As String = IO.Directory.GetFiles(carpeta, titulo & " " & prestamoID & "*").OrderBy(Function(f) f).Last()
        Return IO.File.ReadAllText(archivo)
    End Function

    <Fact>
    Public Sub ElContratoConTestigosLlevaClienteMontosFechasYTestigoYSeImprime()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Dim impresiones As String = IO.Path.Combine(Config.curConf.dataDir, "Impresora")
        Environment.SetEnvironmentVariable("GARVELIN_PRINTDIR", impresiones)
        Try
            ' Contract printing is switched on so that saving the contract also produces the
            ' printed file.
            PTent.oLoans.changeParametro(Parametros.imprimir_Contratos, True)
            ' El primer testigo se elige en la lista; al segundo se contesta que no.
            clic(PTent.ManageLoan.ContratoDePréstamoToolStripMenuItem, atender(Of CoreBase.frmItemList)(
                 Sub(f)
                     f.itemListView.Items(0).Selected = True
                     f.btnAceptar.PerformClick()
                 End Sub))

            Dim texto As String = documento("Contrato de Préstamo")
            Assert.Contains("Marta Reyes Gil", texto)
            Assert.Contains("RD$12,000.00", texto)
            Assert.Contains("RD$1,100.00", texto)
            ' The first due date (5/4/2024) and the last one (5/3/2025), in the configured short
            ' date format.
            Assert.Contains(Config.curConf.shortFecha(New Date(2024, 4, 5)), texto)
            Assert.Contains(Config.curConf.shortFecha(New Date(2025, 3, 5)), texto)
            ' Sin tasa propia, la mora que se cobra es la del parámetro cargoPorMora.
            Assert.Contains("mora de 10%", texto)
            ' The witness line is the name padded with exactly 31 spaces, then a line feed, then
            ' "Testigo". Any change to the signature layout breaks this match.
            Assert.Contains("Ana Pérez" & New String(" "c, 31) & vbLf & "Testigo", texto)
            ' No "[" may remain, meaning every bracketed placeholder in the template was replaced.
            Assert.DoesNotContain("[", texto)
            ' At least one printed file must have exactly the same text as the saved contract.
            Assert.Contains(IO.Directory.GetFiles(impresiones), Function(f) IO.File.ReadAllText(f) = texto)
        Finally
            Environment.SetEnvironmentVariable("GARVELIN_PRINTDIR", Nothing)
            cerrar(PTent)
        End Try
    End Sub

    <Fact>
    Public Sub ElMandamientoPideLosRecursosQueFaltanYElEmbargoSeConfirma()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Dim lc As GarveLin.LoanControl = PTent.ManageLoan
        Try
            Dim oEmpleados As New RecursosHDSTableAdapters.spEmpleadosTableAdapter
            ' One employee for each role: bailiff, notary and law firm. These are the choices
            ' frmGetRecurso offers.
            oEmpleados.InsertEmpleado("Alba", "Mena", RecursoRol.Alguacil, 1, "")
            oEmpleados.InsertEmpleado("Nora", "Díaz", RecursoRol.Notario, 1, "")
            oEmpleados.InsertEmpleado("Fabio", "Cruz", RecursoRol.FirmaLegal, 1, "")
            ' Si se cancela la elección del alguacil no sale el mandamiento.
            clic(lc.IntimacionDePagoToolStripMenuItem, atender(Of CoreBase.frmGetRecurso)(Sub(f) f.btnCancelar.PerformClick()))
            ' After the cancel, the status stays at atrasado instead of moving to enIntimacion.
            Assert.NotEqual(CShort(estadoDePrestamo.enIntimacion), PTent.oLoans.retrievePrestamoRow(prestamoID).Estado)
            ' El préstamo no tiene notario, firma ni alguacil: cada uno se elige en frmGetRecurso.
            clic(lc.IntimacionDePagoToolStripMenuItem, atender(Of CoreBase.frmGetRecurso)(Sub(f) f.btnAceptar.PerformClick()))
            Dim texto As String = documento("Mandamiento de Pago")
            ' The chosen bailiff, creditor and lawyer appear in that order in the writ's opening.
            Assert.Contains("Yo, Alba Mena, Alguacil, a requerimiento de Financiera Prueba, representada por su abogado Fabio Cruz", texto)
            Assert.Contains("Notario actuante: Nora Díaz", texto)
            ' Issuing the writ moves the loan to enIntimacion.
            Assert.Equal(CShort(estadoDePrestamo.enIntimacion), PTent.oLoans.retrievePrestamoRow(prestamoID).Estado)

            ' Los recursos elegidos quedan en el préstamo y van en el embargo, con lo llenado en frmEmbargo.
            clic(lc.EmbargoEjecutivoToolStripMenuItem, atender(Of ProBase.frmEmbargo)(
                 Sub(f)
                     ' Place, goods and a cost of 1500, which the document shows as
                     ' "(RD$1,500.00)".
                     f.txtLugar.Text = "Calle 5 No. 12" : f.txtBienes.Text = "Una nevera" : f.nudCosto.Value = 1500
                     f.cmdAceptar.PerformClick()
                 End Sub))
            texto = documento("Embargo Ejecutivo")
            Assert.Contains("yo, Alba Mena, Alguacil, a requerimiento de Financiera Prueba, representada por su abogado Fabio Cruz, en virtud del préstamo No. P-0001, me he trasladado a Calle 5 No. 12", texto)
            Assert.Contains("Una nevera", texto)
            Assert.Contains("(RD$1,500.00)", texto)
            ' The seizure document moves the loan to embargando. The confirmation below opens no
            ' window and moves it to embargado.
            Assert.Equal(CShort(estadoDePrestamo.embargando), PTent.oLoans.retrievePrestamoRow(prestamoID).Estado)
            clic(lc.ConfirmarEmbargoToolStripMenuItem)
            Assert.Equal(CShort(estadoDePrestamo.embargado), PTent.oLoans.retrievePrestamoRow(prestamoID).Estado)
            ' Sin préstamo enfocado el embargo solo anota el error.
            lc.ListPrestamos.Items.Clear()
            clic(lc.EmbargoEjecutivoToolStripMenuItem)
            ' The only check is that some message was recorded.
            Assert.NotEmpty(Prueba.mensajes)
        Finally
            cerrar(PTent)
        End Try
    End Sub

    <Fact>
    Public Sub LaOfertaDeSaldoYLaCertificacionDeDescuentoLlevanBalanceYDescuentos()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Dim lc As GarveLin.LoanControl = PTent.ManageLoan
        Try
            clic(lc.OfertaDeSaldoToolStripMenuItem, atender(Of CoreBase.frmInput)(
                 Sub(f)
                     ' A single payment of 10000 against a balance of 13,200 gives the 3,200
                     ' discount. The amount is also written out in words.
                     f.txtMonto.Text = "10000"
                     f.btnAceptar.PerformClick()
                 End Sub))
            Assert.Contains("balance a la fecha es de RD$13,200.00, con un único pago de diez mil (RD$10,000.00), lo que representa un descuento de RD$3,200.00", documento("Oferta de Saldo"))

            ' Sin descuentos no hay qué certificar; con uno en la primera cuota, va con su total.
            clic(lc.CertificaciónDeDescuentoToolStripMenuItem)
            Assert.Contains("El préstamo P-0001 no tiene descuentos que certificar.", Prueba.mensajes)
            Dim oCuotas As prestamosDS.spCuotasDataTable = PTent.oLoans.spCuotasTA.spCuotasPrestamoID(prestamoID)
            ' A discount of 100 on the first payment brings the balance to 13,200 − 100 = 13,100.
            oCuotas(0).Descuento = 100
            PTent.oLoans.spCuotasTA.Update(oCuotas)
            clic(lc.CertificaciónDeDescuentoToolStripMenuItem)
            Dim texto As String = documento("Certificación de Descuento")
            ' Fixed column spacing of the certificate row: label, number, date, payment amount and
            ' discount.
            Assert.Contains("Cuota        1    " & Config.curConf.shortFecha(New Date(2024, 4, 5)) & "   RD$1,100.00      RD$100.00", texto)
            Assert.Contains("Total descontado: cien (RD$100.00). Balance a la fecha: RD$13,100.00.", texto)
        Finally
            cerrar(PTent)
        End Try
    End Sub

    <Fact>
    Public Sub ElPerfilPorEmailLlegaAlCorreoDelClienteConElArchivoEscrito()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            Dim oCorreos As New ContactsDS.spEmailDataTable
            Dim oCorreo As ContactsDS.spEmailRow = oCorreos.NewspEmailRow()
            ' The email goes to the client of the saved loan, so it is read from the loan row.
            oCorreo.EntidadID = PTent.oLoans.retrievePrestamoRow(prestamoID).ClienteID : oCorreo.Entidad = Entidades.Clientes : oCorreo.Email = "marta@example.com"
            oCorreos.AddspEmailRow(oCorreo)
            Call New ContactsDSTableAdapters.spEmailTableAdapter().Update(oCorreo)

            ' The task ends with the text of the SMTP exchange. The test waits up to 5 seconds for
            ' it.
            Dim oSmtp As Threading.Tasks.Task(Of String) = Prueba.servidorSmtp()
            clic(PTent.ManageLoan.PerfilDePréstamoPorEmailToolStripMenuItem)
            Assert.True(oSmtp.Wait(5000))
            Assert.Contains("RCPT TO:<marta@example.com>", oSmtp.Result)
            ' El adjunto es el perfil escrito.
            Dim archivo As String = PTent.oLoans.rutaEstadoDePrestamos
            Assert.Contains("Préstamo P-0001 - Marta Reyes Gil", IO.File.ReadAllText(archivo))
            Assert.Contains(Convert.ToBase64String(IO.File.ReadAllBytes(archivo)), oSmtp.Result)
            Assert.Contains("""Perfil de Préstamos"" se envió a marta@example.com.", Prueba.mensajes)
        Finally
            cerrar(PTent)
        End Try
    End Sub

    <Fact>
    Public Sub LaNotificacionDeCobroLlevaLoVencidoYQuedaPendienteHastaConfirmarla()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            clic(PTent.ManageLoan.NotificacionDeCobroToolStripMenuItem)
            Dim texto As String = documento("Notificación de Cobro")
            Assert.Contains("Señor(a) Marta Reyes Gil", texto)
            Assert.Contains("12 cuota(s) vencida(s)", texto)
            Assert.Contains("(RD$13,200.00)", texto)
            ' The date is written in long format under es-DO, using the program's current date
            ' rather than the system clock.
            Assert.Contains(PTent.oLoans.currentDate.ToString("D", New Globalization.CultureInfo("es-DO")), texto)
            Assert.Equal(CShort(estadoDePrestamo.enNotificacion), PTent.oLoans.retrievePrestamoRow(prestamoID).Estado)

            ' Hecho el aviso, el puntero sobre una cuota muestra sus abonos: la 1 su abono, la 2 su seguro pagado.
            Dim oSeguro As segurosDS.spSegurosPagosRow = New segurosDS.spSegurosPagosDataTable().NewspSegurosPagosRow()
            ' A settled insurance payment of 50 on payment 2, with receipt R-2.
            oSeguro.PrestamoID = prestamoID : oSeguro.Numero = 2 : oSeguro.TipoDeCuota = TipoDeCobro.Seguro : oSeguro.Monto = 50
            oSeguro.Fecha = New Date(2024, 5, 5) : oSeguro.Estado = ProBase.loanDocuments.cargoSaldado : oSeguro.FechaSaldada = Now : oSeguro.Recibo = "R-2"
            ' The row was created from a separate table, so it is added through its own Table
            ' before Update.
            oSeguro.Table.Rows.Add(oSeguro)
            PTent.oLoans.spSegurosPagosTA.Update(oSeguro)
            Dim oAbonos As New cobrosDS.spAbonosDataTable
            ' Each tuple holds (target ID, amount, type, receipt): 200 against the first payment's
            ' CuotaID, and 50 against the insurance payment's SeguroPagoID. Both IDs go into the
            ' CuotaID column.
            For Each abono In {(PTent.oLoans.spCuotasTA.spCuotasPrestamoID(prestamoID)(0).CuotaID, 200D, TipoDeCobro.abonoDeCuotas, "R-1"),
                               (PTent.oLoans.spSegurosPagosTA.spSegurosPagosPrestamoID(prestamoID)(0).SeguroPagoID, 50D, TipoDeCobro.Seguro, "R-2")}
                Dim oAbono As cobrosDS.spAbonosRow = oAbonos.NewspAbonosRow()
                oAbono.CuotaID = abono.Item1 : oAbono.PrestamoID = prestamoID : oAbono.Abono = abono.Item2 : oAbono.TipoDeAbono = abono.Item3
                oAbono.Estado = estados.vigente : oAbono.Recibo = abono.Item4
                oAbonos.AddspAbonosRow(oAbono)
            Next
            PTent.oLoans.spAbonosTA.Update(oAbonos)
            Dim oCuotas As ListView = PTent.ManageLoan.ListCuotas
            ' The payment list is refilled so that it picks up the new receipts, then the test
            ' waits half a second.
            PTent.ManageLoan.distributeCuotas(PTent.oLoans.retrievePrestamoRow(prestamoID))
            Threading.Thread.Sleep(500)
            ' The private tooltip_window field of ToolTip holds the window whose Text is the shown
            ' tip. It is read once and reused for both rows.
            Dim oVentana As Control = GetType(ToolTip).GetField("tooltip_window", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(PTent.descriptionTip)
            ' Selects and focuses a row, then calls the protected OnItemMouseHover as if the
            ' pointer rested on it. Any window opened meanwhile is closed. The result is the tip
            ' text.
            Dim pasarPuntero = Function(fila As Integer) As String
                                   oCuotas.SelectedItems.Clear()
                                   oCuotas.Items(fila).Selected = True : oCuotas.Items(fila).Focused = True
                                   Using Prueba.contestar(Function(oForm) False)
                                       GetType(ListView).GetMethod("OnItemMouseHover", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                           Invoke(oCuotas, {New ListViewItemMouseHoverEventArgs(oCuotas.Items(fila))})
                                   End Using
                                   Return oVentana.Text
                               End Function
            Dim primera As String = pasarPuntero(0)
            ' Row 0 shows its 200 payment and no insurance; row 1 shows the 50 insurance.
            Assert.Contains("RD$200.00 cobrados", primera)
            Assert.DoesNotContain("Seguro", primera)
            Assert.Contains("Seguro de RD$50.00 cobrados", pasarPuntero(1))

            ' Confirming the notice moves the loan from enNotificacion to notificado.
            clic(PTent.ManageLoan.ConfirmarNotificaciónToolStripMenuItem)
            Assert.Equal(CShort(estadoDePrestamo.notificado), PTent.oLoans.retrievePrestamoRow(prestamoID).Estado)
        Finally
            cerrar(PTent)
        End Try
    End Sub

    <Fact>
    Public Sub ElDocumentoPersonalizadoSaleDelModeloDeSuRanura()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            ' Sin modelo, la ranura lo pide; si no se elige, no hay documento.
            clic(PTent.ManageLoan.ActoPersonalizadoDosToolStripMenuItem45)
            ' The message must begin with the slot's title in quotes.
            Assert.Contains(Prueba.mensajes, Function(m) m.StartsWith("No hay un modelo para ""Acto Personalizado Dos"""))

            ' Writes the model at the slot's path. The three placeholders should become the full
            ' name, RD$12,000.00 and 12. The assert uses Equal, so no other text may be added
            ' around them.
            IO.File.WriteAllText(PTent.oLoans.modeloPersonalizado("Acto Personalizado Dos"), "Acto de [ClienteNombre] por [MontoAprobado], [CuotasAtrasadas] atrasadas.")
            clic(PTent.ManageLoan.ActoPersonalizadoDosToolStripMenuItem45)
            Assert.Equal("Acto de Marta Reyes Gil por RD$12,000.00, 12 atrasadas.", documento("Acto Personalizado Dos"))
        Finally
            cerrar(PTent)
        End Try
    End Sub

    <Fact>
    Public Sub LaCopiaDeDocumentoSeGuardaPorClienteYSeEncuentraDeNuevo()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            ' The source file sits directly under the data folder, outside the copies tree.
            Dim original As String = IO.Path.Combine(Config.curConf.dataDir, "cedula escaneada.txt")
            IO.File.WriteAllText(original, "cédula 001-0000001-1")
            ' El diálogo de abrir archivo de Mono: se escribe la ruta y se pulsa Abrir.
            clic(PTent.ManageLoan.AgregarCopiaDeDocumentoToolStripMenuItem,
                 Function(oForm)
                     ' The file dialog's window keeps its FileDialog in a private "owner" field.
                     ' Windows without it get False and are closed.
                     Dim oCampo = oForm.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                     Dim oDialogo As FileDialog = If(oCampo Is Nothing, Nothing, TryCast(oCampo.GetValue(oForm), FileDialog))
                     If oDialogo Is Nothing Then Return False
                     Dim privado As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                     ' Types the path into the dialog's file name box and presses its open button,
                     ' both reached through private fields.
                     CType(GetType(FileDialog).GetField("fileNameComboBox", privado).GetValue(oDialogo), ComboBox).Text = original
                     CType(GetType(FileDialog).GetField("openSaveButton", privado).GetValue(oDialogo), Button).PerformClick()
                     Return True
                 End Function)
            ' The copy is stored by client full name, loan and document kind. Single also requires
            ' exactly one file there.
            Dim carpeta As String = IO.Path.Combine(Config.curConf.dataDir, "Copias Digitales", "Marta Reyes Gil", prestamoID, "CopiaDeDocumento")
            Dim copia As String = IO.Directory.GetFiles(carpeta).Single()
            Assert.Equal("cédula 001-0000001-1", IO.File.ReadAllText(copia))

            ' Cleared so that the check below shows the viewer itself set the path to the copy.
            PTent.oLoans.filePath = Nothing
            clic(PTent.ManageLoan.VerCopiasDeDocumentosToolStripMenuItem1)
            Assert.Equal(copia, PTent.oLoans.filePath)
        Finally
            cerrar(PTent)
        End Try
    End Sub

    <Fact>
    Public Sub LosSeguimientosPorWhatsAppQuedanEnElBuzonDeSalidaYMuevenElEstatus()
        Dim PTent As GarveLin.frmPresTent = prepararPrestamo()
        Try
            clic(PTent.ManageLoan.SeguimientosPorWhatsAppToolStripMenuItem)
            ' Corren en otro hilo, que informa su estatus en el de la ventana.
            For i As Integer = 1 To 100
                Application.DoEvents()
                If PTent.statusText.Text.Contains("dejado(s) en") Then Exit For
                Threading.Thread.Sleep(50)
            Next
            ' Exactly one follow-up was left, reported with the outbox folder.
            Assert.Equal("1 seguimiento(s) por WhatsApp dejado(s) en " & Config.curConf.outboxDir & ".", PTent.statusText.Text)
            ' The outbox file name ends with the phone number's digits, and Single requires just
            ' one such file.
            Dim texto As String = IO.File.ReadAllText(IO.Directory.GetFiles(Config.curConf.outboxDir, "* WhatsApp 8095550101.txt").Single())
            Assert.Contains("Para: 8095550101", texto)
            Assert.Contains("Saludos Marta Reyes Gil, de Financiera Prueba. Su préstamo P-0001 tiene 12 cuota(s) atrasada(s) por ", texto)
            ' The overdue amount of 13,200, formatted as currency with the configured number of
            ' decimal places.
            Assert.Contains(FormatCurrency(13200, Config.curConf.decimalPlaces), texto)
        Finally
            cerrar(PTent)
        End Try
    End Sub

End Class
