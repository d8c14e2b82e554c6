Imports CoreDB
Imports coreTypes

''' <summary>La pestaña de cuentas: abrir una cuenta, depositar, retirar, anular, cambiar su estado y pasar páginas.</summary>
Public Class CuentasTests

    ''' <summary>
    ''' Two clients are written straight to the database. A save without a holder must be rejected
    ''' and leave the table empty. A save with holder and co-holder is then read back field by
    ''' field. Last, the row is frozen directly in the table and edited through the form, so the
    ''' test can check what the edit form shows and that saving it keeps the frozen state.
    ''' </summary>
    <Fact>
    Public Sub LaCuentaSeCreaYSeLeeDeNuevo()
        conCuentas(Sub(PTent, oCuentas)
                       Dim titular As Integer = nuevoCliente(PTent, "Rosa", "Almonte")
                       Dim cotitular As Integer = nuevoCliente(PTent, "Juan", "Almonte")
                       ' Items are compared through ToString, so the check passes whatever object
                       ' type the combo box holds, as long as one item prints as "Fecha De
                       ' Nacimiento".
                       Assert.Contains("Fecha De Nacimiento", oCuentas.busquedaComboBox.ComboBox.Items.Cast(Of Object).Select(Function(o) o.ToString()))

                       ' Sin titular la cuenta no se guarda.
                       Prueba.mensajes.Clear()
                       ' With titular Nothing, the frmCuenta handler in crearCuenta never presses
                       ' the holder link. The form is submitted with no holder, and crearCuenta
                       ' returns Nothing.
                       crearCuenta(PTent, Nothing, Nothing, "5.5")
                       Assert.Contains("Falta agregar el titulado principal.", Prueba.mensajes)
                       ' An empty result from spCuentas proves the rejected attempt wrote no row,
                       ' not just that it showed the message.
                       Assert.Equal(0, PTent.oLoans.spCuentasTA.spCuentas().Count)

                       ' The returned number is found by looking up the holder's accounts. That
                       ' only works once the save has succeeded.
                       Dim cuentaID As String = crearCuenta(PTent, titular, cotitular, "5.5")
                       ' spCuentaID returns a table; index 0 is the single row for this number.
                       Dim oFila As CuentasDS.spCuentasRow = PTent.oLoans.spCuentasTA.spCuentaID(cuentaID)(0)
                       Assert.Equal(titular, oFila.TituladoID)
                       Assert.Equal(cotitular, oFila.CoTituladoID)
                       ' The rate typed as "5.5" is stored as 0.055. The field is read as a
                       ' percentage and divided by 100.
                       Assert.Equal(0.055D, oFila.Tasa)
                       ' crearCuenta sets the account type combo to index 1, which this assertion
                       ' ties to TipoDeCuenta.Ahorros.
                       Assert.Equal(CInt(TipoDeCuenta.Ahorros), oFila.TipoDeCuenta)
                       Assert.Equal(CShort(estadoDeCuenta.pendiente), oFila.Estado)
                       Assert.True(oFila.IsTipoDePlazoNull)
                       Assert.Equal(0, PTent.oLoans.spCuentasCertificadoDepositosTA.spCertificadoDeDepositosCuentaID(cuentaID).Count)
                       ' The tab's list already shows the new account first, without any explicit
                       ' reload by the test.
                       Assert.Equal(cuentaID, oCuentas.ListCuentas.Items(0).Text)

                       ' Editar la cuenta congelada la muestra como se guardó y no la reactiva.
                       oFila.Estado = estadoDeCuenta.estado_Congelado
                       ' Writing the state through the table adapter skips the UI. The edit below
                       ' therefore starts from an account that is already frozen.
                       PTent.oLoans.spCuentasTA.Update(oFila)
                       ' Filtering by CuentaID leaves this account as the only item, so index 0 is
                       ' certain to be it.
                       oCuentas.loadCuentas(cuentaID, apartaciones.CuentaID)
                       elegir(oCuentas.ListCuentas, 0)
                       Dim tasa As String = Nothing
                       ' alMostrarse queues the action with BeginInvoke, so it runs once the modal
                       ' edit form is on screen. It captures the rate the form shows before
                       ' saving.
                       Using Prueba.contestar(alMostrarse(Of GarveLin.frmCuenta)(Sub(oForm)
                                                                                     tasa = oForm.txtTasa.Text
                                                                                     oForm.cmdCrearCuenta.PerformClick()
                                                                                     ' Saving may close the form by itself; Close is
                                                                                     ' called only when it is still open.
                                                                                     If Not oForm.IsDisposed Then oForm.Close()
                                                                                 End Sub))
                           oCuentas.EditarToolStripMenuItem.PerformClick()
                       End Using
                       ' The stored 0.055 must come back as "5.5". The edit form converts the
                       ' fraction back to percent.
                       Assert.Equal("5.5", tasa)
                       ' Saving the edit keeps estado_Congelado instead of resetting the account
                       ' to pending or active.
                       Assert.Equal(CShort(estadoDeCuenta.estado_Congelado), PTent.oLoans.spCuentasTA.spCuentaID(cuentaID)(0).Estado)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Deposit 500, then withdraw 200, which leaves 300. A withdrawal of 400 must then be refused
    ''' because 400 &gt; 300.
    ''' </summary>
    <Fact>
    Public Sub DepositoYRetiroMuevenElBalance()
        conCuentas(Sub(PTent, oCuentas)
                       Dim cuentaID As String = crearCuenta(PTent, nuevoCliente(PTent, "Rosa", "Almonte"), Nothing, "3")

                       ' transaccion selects the first account, presses the given link and fills
                       ' frmTrans with the amount.
                       transaccion(oCuentas, oCuentas.lnkDepositos, "500")
                       ' Only items in the Current state count toward the balance; voided ones are
                       ' excluded in the test that voids a deposit.
                       Assert.Equal(500D, PTent.oLoans.spTransaccionesTA.spCuentaIDBalance(cuentaID, estadoDeItem.Current))
                       ' The first deposit moves a pending account to vigente.
                       Assert.Equal(CShort(estadoDeCuenta.vigente), PTent.oLoans.spCuentasTA.spCuentaID(cuentaID)(0).Estado)

                       ' El enlace de retiros abre un retiro.
                       transaccion(oCuentas, oCuentas.lnkRetiros, "200")
                       ' 500 − 200 = 300.
                       Assert.Equal(300D, PTent.oLoans.spTransaccionesTA.spCuentaIDBalance(cuentaID, estadoDeItem.Current))
                       ' The assertions expect the withdrawal just made at index 0, with the
                       ' running balance of 300 stored on that row.
                       Dim oFilas = PTent.oLoans.spTransaccionesTA.spTopXTransaccionesCuentaID(5, cuentaID, estadoDeItem.Current)
                       Assert.True(oFilas(0).EsRetiro)
                       Assert.Equal(300D, oFilas(0).Balance)
                       ' One row per transaction: the deposit and the withdrawal.
                       Assert.Equal(2, oCuentas.ListTransacciones.Items.Count)
                       Assert.StartsWith("Balance ", oCuentas.transaccionesBox.Text)

                       ' Un retiro mayor que el balance no se registra.
                       Prueba.mensajes.Clear()
                       ' 400 exceeds the 300 balance, so the form must refuse it.
                       transaccion(oCuentas, oCuentas.lnkRetiros, "400")
                       Assert.Contains(Prueba.mensajes, Function(m) m.Contains("excede el balance"))
                       ' The balance is still 300, so nothing was written for the refused
                       ' withdrawal.
                       Assert.Equal(300D, PTent.oLoans.spTransaccionesTA.spCuentaIDBalance(cuentaID, estadoDeItem.Current))
                   End Sub)
    End Sub

    ''' <summary>
    ''' A passbook is created for the account. Then a deposit and a withdrawal are each followed by
    ''' a passbook update, so each transaction is printed on its own numbered line file. A receipt
    ''' is also printed and then viewed.
    ''' </summary>
    <Fact>
    Public Sub LaLibretaImprimeCadaTransaccionEnSuLineaYElComprobanteImpresoSeVe()
        conCuentas(Sub(PTent, oCuentas)
                       Dim cuentaID As String = crearCuenta(PTent, nuevoCliente(PTent, "Rosa", "Almonte"), Nothing, "3")
                       elegir(oCuentas.ListCuentas, 0)
                       ' Any dialog opened while creating the passbook is answered by the False
                       ' handler instead of being left to block the test.
                       Using Prueba.contestar(Function(f) False)
                           oCuentas.CrearNuevaToolStripMenuItem.PerformClick()
                       End Using
                       For Each oEnlace As LinkLabel In {oCuentas.lnkDepositos, oCuentas.lnkRetiros}
                           transaccion(oCuentas, oEnlace, If(oEnlace Is oCuentas.lnkDepositos, "500", "200"))
                           Using Prueba.contestar(Function(f) False)
                               oCuentas.ActualizarToolStripMenuItem.PerformClick()
                           End Using
                       Next
                       ' Two updates leave LineaReciente at 2 for the current passbook of this
                       ' account.
                       Assert.Equal(2, PTent.oLoans.spLibretasTA.spLibretasCuentaIDEstado(cuentaID, estadoDeItem.Current)(0).LineaReciente)
                       ' linea(n) finds the file "Libreta {id} * linea {n}.txt" in the Libretas
                       ' data folder. Single throws if there is no match or more than one.
                       Dim linea = Function(n As Integer) IO.File.ReadAllText(IO.Directory.GetFiles(CoreDB.IOBase.carpetaDeDatos("Libretas"), "Libreta " & cuentaID & " * linea " & n & ".txt").Single())
                       ' El depósito en la primera columna de montos, el retiro en la segunda.
                       Assert.Contains("RD$500.00".PadLeft(16) & Space(16), linea(1))
                       ' The amounts use two 16-character columns. "RD$200.00" has 9 characters,
                       ' so it gets 7 spaces in front, after 16 blank characters for the empty
                       ' deposit column.
                       Assert.Contains(Space(16) & "RD$200.00".PadLeft(16), linea(2))

                       ' El comprobante impreso queda donde Ver Comprobante lo busca.
                       Prueba.mensajes.Clear()
                       ' The receipt is printed and then viewed in the same dialog scope. Viewing
                       ' depends on the copy that printing left behind.
                       Using Prueba.contestar(Function(f) False)
                           ' Index 0 is the withdrawal, since the receipt read back below must say
                           ' "Comprobante de Retiro".
                           elegir(oCuentas.ListTransacciones, 0)
                           oCuentas.ImprimirComprobanteToolStripMenuItem.PerformClick()
                           oCuentas.VerComprobanteToolStripMenuItem.PerformClick()
                       End Using
                       ' "No hay copias..." would mean the viewer looked somewhere other than
                       ' where the printer saved the copy.
                       Assert.DoesNotContain(Prueba.mensajes, Function(m) m.StartsWith("No hay copias"))
                       ' PTent.oLoans.filePath holds the receipt text that was just viewed.
                       Assert.Contains("Comprobante de Retiro", IO.File.ReadAllText(PTent.oLoans.filePath))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Deposits of 500 and 120 are made, and the newest one (120) is voided. The balance goes back
    ''' to 500 and a reversing journal entry is written. Trying to void an older transaction must be
    ''' refused.
    ''' </summary>
    <Fact>
    Public Sub AnularLaTransaccionMasRecienteLaRevierte()
        conCuentas(Sub(PTent, oCuentas)
                       Dim cuentaID As String = crearCuenta(PTent, nuevoCliente(PTent, "Rosa", "Almonte"), Nothing, "3")
                       transaccion(oCuentas, oCuentas.lnkDepositos, "500")
                       transaccion(oCuentas, oCuentas.lnkDepositos, "120")
                       ' Asking for the top 1 gives the newest transaction, the 120 deposit, so
                       ' its ID can be checked after the void.
                       Dim transID As Long = PTent.oLoans.spTransaccionesTA.spTopXTransaccionesCuentaID(1, cuentaID, estadoDeItem.Current)(0).TransaccionID

                       ' Row 0 of the transaction list is the 120 deposit, the newest.
                       elegir(oCuentas.ListTransacciones, 0)
                       ' confirmar answers Yes to the void confirmation.
                       Using confirmar()
                           oCuentas.AnularTransacciónToolStripMenuItem.PerformClick()
                       End Using

                       ' The row stays in the table with the Anulado state; it is not deleted.
                       Assert.Equal(CShort(TransaccionesEstado.Anulado), PTent.oLoans.spTransaccionesTA.spTransaccionID(transID)(0).Estado)
                       ' 500 + 120 − 120 = 500. Voided rows no longer count in the Current
                       ' balance.
                       Assert.Equal(500D, PTent.oLoans.spTransaccionesTA.spCuentaIDBalance(cuentaID, estadoDeItem.Current))
                       ' The voided row no longer shows in the list, which leaves only the 500
                       ' deposit.
                       Assert.Equal(1, oCuentas.ListTransacciones.Items.Count)
                       ' La entrada de diario contraria: la cuenta del cliente al débito.
                       Assert.Equal(120D, CDec(escalar(PTent, "SELECT Debito FROM spEntradasDeDiario WHERE Referencia = @p0 AND Anulacion AND CuentaContable = @p1",
                                                       CStr(transID), "Cuenta " & cuentaID)))

                       ' Sólo la más reciente se puede anular.
                       Prueba.mensajes.Clear()
                       ' After the 10 deposit the list holds 10 at index 0 and 500 at index 1, and
                       ' the balance is 510.
                       transaccion(oCuentas, oCuentas.lnkDepositos, "10")
                       ' Index 1 is the older 500 deposit, which is not the most recent
                       ' transaction.
                       elegir(oCuentas.ListTransacciones, 1)
                       Using confirmar()
                           oCuentas.AnularTransacciónToolStripMenuItem.PerformClick()
                       End Using
                       ' The refusal message cites reverse chronological order.
                       Assert.Contains(Prueba.mensajes, Function(m) m.Contains("orden cronológico reverso"))
                       ' 500 + 10 = 510, so nothing was voided.
                       Assert.Equal(510D, PTent.oLoans.spTransaccionesTA.spCuentaIDBalance(cuentaID, estadoDeItem.Current))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Two accounts are created and only the first is frozen. The status filters must separate
    ''' them. Reactivating is refused in demo mode, and a deposit to the frozen account is blocked.
    ''' </summary>
    <Fact>
    Public Sub CongelarLaCuentaLaCambiaDeFiltroYNoSeReactivaEnElDemo()
        conCuentas(Sub(PTent, oCuentas)
                       Dim cuentaID As String = crearCuenta(PTent, nuevoCliente(PTent, "Rosa", "Almonte"), Nothing, "3")
                       ' A second, never-funded account stays pending. It gives the filters
                       ' something to tell apart.
                       crearCuenta(PTent, nuevoCliente(PTent, "Luis", "Peña"), Nothing, "4")

                       ' Filtering by this account's number makes index 0 the account to freeze.
                       oCuentas.loadCuentas(cuentaID, apartaciones.CuentaID)
                       elegir(oCuentas.ListCuentas, 0)
                       ' confirmar accepts the freeze prompt.
                       Using confirmar()
                           oCuentas.CongelarCuentaToolStripMenuItem.PerformClick()
                       End Using
                       Assert.Equal(CShort(estadoDeCuenta.estado_Congelado), PTent.oLoans.spCuentasTA.spCuentaID(cuentaID)(0).Estado)

                       ' Cada filtro lista sólo las cuentas de su estado.
                       Using Prueba.contestar(Function(f) False)
                           ' The filter buttons reload the list; any dialog they open is handled
                           ' by the False handler.
                           oCuentas.CongeladasToolStrip.PerformClick()
                           ' Comparing the whole array proves the frozen account is the only item,
                           ' not merely present.
                           Assert.Equal({cuentaID}, oCuentas.ListCuentas.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
                           ' En Apertura shows only the pending second account.
                           oCuentas.EnAperturaToolStripButton1.PerformClick()
                           Assert.Equal(1, oCuentas.ListCuentas.Items.Count)
                           Assert.NotEqual(cuentaID, oCuentas.ListCuentas.Items(0).Text)
                           oCuentas.TodoConToolStripB.PerformClick()
                           Assert.Equal(2, oCuentas.ListCuentas.Items.Count)
                       End Using

                       ' Reactivar pide una licencia; una cuenta congelada no recibe transacciones.
                       Prueba.mensajes.Clear()
                       ' The filter buttons replaced the list contents, so the list is narrowed
                       ' back to the frozen account before selecting index 0.
                       oCuentas.loadCuentas(cuentaID, apartaciones.CuentaID)
                       elegir(oCuentas.ListCuentas, 0)
                       Using confirmar()
                           ' Reactivation is answered Yes, yet the state stays frozen and a
                           ' message mentioning DEMO is shown.
                           oCuentas.ReactivarToolStripMenuItem.PerformClick()
                           ' The deposit link is pressed on the still-frozen account. The refusal
                           ' goes to the status bar, not to frmTrans.
                           pulsar(oCuentas.lnkDepositos)
                       End Using
                       Assert.Contains(Prueba.mensajes, Function(m) m.Contains("DEMO"))
                       Assert.Equal(CShort(estadoDeCuenta.estado_Congelado), PTent.oLoans.spCuentasTA.spCuentaID(cuentaID)(0).Estado)
                       Assert.Contains("no se le puede agregar transacciones", PTent.statusText.Text)
                   End Sub)
    End Sub

    ''' <summary>
    ''' 45 transactions, numbered 1 to 45, are inserted directly. The list then pages 20 at a time
    ''' from the newest, so each link's effect can be read from the first and last Numero shown.
    ''' </summary>
    <Fact>
    Public Sub LasPaginasVanDeVeinteEnVeinte()
        conCuentas(Sub(PTent, oCuentas)
                       Dim cuentaID As String = crearCuenta(PTent, nuevoCliente(PTent, "Rosa", "Almonte"), Nothing, "3")
                       For i As Integer = 1 To 45
                           ' The rows go straight into the table through the adapter, and i
                           ' becomes the Numero that pagina reads back.
                           PTent.oLoans.spTransaccionesTA.spInsertarTransaccion(cuentaID, i, False, 0, 0, Now, 1, TransaccionesEstado.Vigente)
                       Next
                       oCuentas.loadCuentas(cuentaID, apartaciones.CuentaID)
                       ' Los cuatro enlaces se ven dentro de la pestaña, también con la letra más grande de Mono.
                       For Each oEnlace As LinkLabel In {oCuentas.lnkFirst, oCuentas.lnkPrevias, oCuentas.lnkRecientes, oCuentas.lnkLast}
                           ' Each paging link must lie inside the tab's client area, so none is
                           ' cut off. The link name identifies the failure.
                           Assert.True(oCuentas.TabDeposits.ClientRectangle.Contains(oEnlace.Bounds), oEnlace.Name)
                       Next
                       ' The initial page shows the newest 20: 45 down to 26.
                       Assert.Equal("45 26", pagina(oCuentas))
                       pulsar(oCuentas.lnkPrevias)
                       ' One page back: 25 down to 6.
                       Assert.Equal("25 6", pagina(oCuentas))
                       pulsar(oCuentas.lnkPrevias)
                       ' Only 5 remain, so the oldest page is 5 down to 1.
                       Assert.Equal("5 1", pagina(oCuentas))
                       pulsar(oCuentas.lnkRecientes)
                       ' Recientes moves one page forward, back to 25–6, not to the newest page.
                       Assert.Equal("25 6", pagina(oCuentas))
                       pulsar(oCuentas.lnkLast)
                       ' Last jumps to the newest page, 45–26.
                       Assert.Equal("45 26", pagina(oCuentas))
                       pulsar(oCuentas.lnkFirst)
                       ' First shows the oldest 20, 20 down to 1. It counts from the oldest row,
                       ' so it does not match the 5–1 page reached by paging back.
                       Assert.Equal("20 1", pagina(oCuentas))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Addresses are inserted for the holder and for the employee's office, and a deposit of 500 is
    ''' made. Both contract types are generated and waited for. Each file must carry the rate, name,
    ''' address and amount, with no unfilled placeholder left.
    ''' </summary>
    <Fact>
    Public Sub LosContratosSeEscribenConLosDatosDeLaCuenta()
        conCuentas(Sub(PTent, oCuentas)
                       Dim titular As Integer = nuevoCliente(PTent, "Rosa", "Almonte")
                       crearCuenta(PTent, titular, Nothing, "5.5")
                       ' Entidad 1 with the client's ID attaches the holder's address.
                       escalar(PTent, "INSERT INTO spDirecciones (EntidadID, Entidad, Estado, Direccion, Ciudad, Provincia) VALUES (@p0, 1, 0, 'Calle Uno 5', 'Santiago', 'Santiago')", CLng(titular))
                       ' Entidad 3 with the current employee's office ID attaches the office's
                       ' address.
                       escalar(PTent, "INSERT INTO spDirecciones (EntidadID, Entidad, Estado, Direccion, Ciudad, Provincia) VALUES (@p0, 3, 1, 'Av. Central 10', 'La Vega', 'La Vega')", CLng(Config.curConf.curEmpleadoOficinaID))
                       transaccion(oCuentas, oCuentas.lnkDepositos, "500")

                       ' The private createContratoTitularThread field is read by reflection, so
                       ' the test can wait on the thread that writes the contract.
                       Dim oHilo = GetType(GarveLin.DepositsControl).GetField("createContratoTitularThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                       Using Prueba.contestar(Function(f) False)
                           ' Messages are cleared and the account is selected again before each
                           ' item, so each assertion sees only that contract's outcome.
                           For Each oItem As ToolStripMenuItem In {oCuentas.CrearContratoDeTitularToolStripMenuItem, oCuentas.ContratoCertificadoFinancieroToolStripMenuItem}
                               Prueba.mensajes.Clear()
                               elegir(oCuentas.ListCuentas, 0)
                               oItem.PerformClick()
                               ' The field is read after each click, so the wait is on the thread
                               ' that this click started.
                               Dim t As Threading.Thread = CType(oHilo.GetValue(oCuentas), Threading.Thread)
                               ' UI messages keep being processed during the wait, so anything the
                               ' thread posts to the form is handled rather than stalling the
                               ' loop.
                               While t.IsAlive
                                   Application.DoEvents()
                               End While
                               ' Each contract must report "procesado satisfactoriamente" before
                               ' the next one is generated.
                               Assert.Contains(Prueba.mensajes, Function(m) m.Contains("procesado satisfactoriamente"))
                           Next
                       End Using
                       ' Uno por contrato en la carpeta de contratos (la fecha del nombre no abre carpetas), con la tasa en por ciento.
                       Dim oArchivos = IO.Directory.GetFiles(IO.Path.Combine(Config.curConf.dataDir, "Contratos"))
                       ' GetFiles is not recursive. A subfolder created from the date in a file
                       ' name would leave fewer than two files here.
                       Assert.Equal(2, oArchivos.Length)
                       For Each oArchivo As String In oArchivos
                           Dim texto As String = IO.File.ReadAllText(oArchivo)
                           ' The stored 0.055 must be printed as 5.5%.
                           Assert.Contains("(5.5%)", texto)
                           Assert.Contains("Rosa Almonte", texto)
                           Assert.Contains("Calle Uno 5", texto)
                           Assert.Contains("RD$500.00", texto)
                           ' "RDRD" would mean a currency symbol was added to a value that already
                           ' had one.
                           Assert.DoesNotContain("RDRD", texto)
                           ' Ningún marcador queda sin llenar; sin cotitular su cláusula se va sin dejar "y ;".
                           Assert.DoesNotMatch("titular| ;", texto)
                       Next
                   End Sub)
    End Sub

    ''' <summary>
    ''' The test deposits 500 and freezes 300 of it, leaving 200 available. A 250 withdrawal must be
    ''' refused, and one of 200 must go through.
    ''' </summary>
    <Fact>
    Public Sub ElMontoCongeladoNoSePuedeRetirar()
        conCuentas(Sub(PTent, oCuentas)
                       Dim cuentaID As String = crearCuenta(PTent, nuevoCliente(PTent, "Rosa", "Almonte"), Nothing, "3")
                       transaccion(oCuentas, oCuentas.lnkDepositos, "500")

                       elegir(oCuentas.ListCuentas, 0)
                       ' frmFrizarCuenta takes the amount to freeze. The form is closed after the
                       ' click.
                       Using Prueba.contestar(alMostrarse(Of CoreBase.frmFrizarCuenta)(Sub(oForm)
                                                                                           oForm.txtMonto.Text = "300"
                                                                                           oForm.cmdCongelar.PerformClick()
                                                                                           oForm.Close()
                                                                                       End Sub))
                           ' CongelarCuentaToolStripMenuItem1 freezes an amount; the item without
                           ' the 1 freezes the whole account.
                           oCuentas.CongelarCuentaToolStripMenuItem1.PerformClick()
                       End Using
                       ' 300 is recorded as the frozen amount while the balance stays 500.
                       Assert.Equal(300D, PTent.oLoans.spCuentasTA.spCuentaIDMontoCongelado(cuentaID))

                       Prueba.mensajes.Clear()
                       ' 250 > 500 − 300 = 200 available, so it is refused.
                       transaccion(oCuentas, oCuentas.lnkRetiros, "250")
                       Assert.Contains(Prueba.mensajes, Function(m) m.Contains("excede el balance disponible"))
                       ' 200 equals the available amount exactly, so it is accepted.
                       transaccion(oCuentas, oCuentas.lnkRetiros, "200")
                       ' 500 − 200 = 300.
                       Assert.Equal(300D, PTent.oLoans.spTransaccionesTA.spCuentaIDBalance(cuentaID, estadoDeItem.Current))
                   End Sub)
    End Sub

    ''' <summary>
    ''' The test enters a company with no accounts and expects no error. A save without a rate must
    ''' be refused. Then, with confirmation of new accounts turned on, every item in the
    ''' confirmation list is checked, and the saved number must match the one the form showed.
    ''' </summary>
    <Fact>
    Public Sub LaCuentaNuevaPideTasaYConfirmacionYGuardaElNumeroMostrado()
        ' Messages are cleared before entering the tab, so a message raised while loading the
        ' empty account list would be caught.
        Prueba.mensajes.Clear()
        conCuentas(Sub(PTent, oCuentas)
                       ' Una empresa sin cuentas entra a la pestaña sin mensajes.
                       Assert.DoesNotContain("La cuenta o el parámetro elegido no se pudo encontrar.", Prueba.mensajes)
                       Dim titular As Integer = nuevoCliente(PTent, "Rosa", "Almonte")

                       ' Sin tasa no se guarda.
                       crearCuenta(PTent, titular, Nothing, "")
                       ' An empty rate is refused with a status-bar message, not a MessageBox.
                       Assert.Equal("Debe revisar los datos antes de proceder.", PTent.statusText.Text)
                       ' Nothing was saved by the refused attempt.
                       Assert.Equal(0, PTent.oLoans.spCuentasTA.spCuentas().Count)

                       ' Con "Confirmar siempre", se guarda sólo tras confirmar cada dato, con el número que mostró.
                       PTent.oLoans.changeParametro(ParametrosID.confirmacionDeCuentaNueva, "True")
                       Dim mostrado As String = Nothing, confirmados As Integer = 0
                       Using Prueba.contestar(Function(f)
                                                  If TypeOf f Is GarveLin.frmCuenta Then
                                                      Dim oForm = CType(f, GarveLin.frmCuenta)
                                                      ' The work is queued with BeginInvoke so it runs
                                                      ' once the modal form is showing, instead of inside
                                                      ' the call that shows it.
                                                      oForm.BeginInvoke(Sub()
                                                                            ' The number is captured before saving, to prove the
                                                                            ' saved account keeps the number the user saw.
                                                                            mostrado = oForm.lnkCuenta.Text
                                                                            ' Only the frequency is set here; the account type
                                                                            ' keeps the form's default.
                                                                            oForm.cbxFrecuencia.SelectedIndex = 5
                                                                            oForm.txtTasa.Text = "3"
                                                                            ' Pressing the holder link opens frmItemList, which
                                                                            ' the next branch fills with the client ID.
                                                                            pulsar(oForm.lnkTitualdo)
                                                                            oForm.cmdCrearCuenta.PerformClick()
                                                                            If Not oForm.IsDisposed Then oForm.Close()
                                                                        End Sub)
                                                  ElseIf TypeOf f Is CoreBase.frmItemList Then
                                                      ' The client ID in the search box finds the holder
                                                      ' created above.
                                                      CType(f, CoreBase.frmItemList).txtBuscar.Text = CStr(titular)
                                                      CType(f, CoreBase.frmItemList).btnAceptar.PerformClick()
                                                  ElseIf TypeOf f Is CoreBase.frmConfirmDatos Then
                                                      Dim oConfirmar = CType(f, CoreBase.frmConfirmDatos)
                                                      ' The item count is recorded for the check that 8
                                                      ' items were confirmed.
                                                      confirmados = oConfirmar.itemListView.Items.Count
                                                      For Each oItem As ListViewItem In oConfirmar.itemListView.Items
                                                          ' Every item is checked, so the save goes ahead only
                                                          ' after all data has been confirmed.
                                                          oItem.Checked = True
                                                      Next
                                                      oConfirmar.btnConfirmar.PerformClick()
                                                  Else
                                                      ' False for any other form; only the three forms
                                                      ' above are handled.
                                                      Return False
                                                  End If
                                                  Return True
                                              End Function)
                           PTent.oCuentasControl.CrearCuentaToolButton.PerformClick()
                       End Using
                       ' Eight items were offered for confirmation.
                       Assert.Equal(8, confirmados)
                       ' The holder's first account carries the number that was shown.
                       Assert.Equal(mostrado, PTent.oLoans.spCuentasTA.spCuentasTituladoID(titular)(0).CuentaID)
                   End Sub)
    End Sub

    ''' <summary>
    ''' The test funds an account and gives the holder an email address. It accepts both calendar
    ''' prompts and sends the statement. The local SMTP capture must show the recipient and the
    ''' attached statement file.
    ''' </summary>
    <Fact>
    Public Sub ElEstadoDeCuentaPorEmailLlegaAlTitularConElEstadoAdjunto()
        conCuentas(Sub(PTent, oCuentas)
                       Dim titular As Integer = nuevoCliente(PTent, "Rosa", "Almonte")
                       Dim cuentaID As String = crearCuenta(PTent, titular, Nothing, "3")
                       transaccion(oCuentas, oCuentas.lnkDepositos, "500")
                       ' Entidad 1 with the client ID gives the holder this email address.
                       escalar(PTent, "INSERT INTO spEmail (EntidadID, Entidad, Email) VALUES (@p0, 1, 'rosa@example.com')", CLng(titular))

                       ' Started before sending, so the server is already listening. Its result is
                       ' the text checked for the recipient and the attachment.
                       Dim oSmtp As Threading.Tasks.Task(Of String) = Prueba.servidorSmtp()
                       Prueba.mensajes.Clear()
                       ' Desde y Hasta: hoy en los dos calendarios.
                       Using Prueba.contestar(Function(f)
                                                  ' Only calendar prompts are answered, accepting the
                                                  ' date each one already shows; any other form is
                                                  ' left unhandled.
                                                  If Not TypeOf f Is CoreBase.frmCalendar Then Return False
                                                  CType(f, CoreBase.frmCalendar).btnAceptar.PerformClick()
                                                  Return True
                                              End Function)
                           elegir(oCuentas.ListCuentas, 0)
                           oCuentas.PorEmailToolStripMenuItem.PerformClick()
                       End Using
                       ' Waits at most 5 seconds for the SMTP exchange to finish.
                       Assert.True(oSmtp.Wait(5000))
                       Assert.Contains("RCPT TO:<rosa@example.com>", oSmtp.Result)
                       ' The search is recursive because the statement's folder is not fixed by
                       ' the test. Single requires exactly one file for this account.
                       Dim archivo As String = IO.Directory.GetFiles(Config.curConf.dataDir, "Estado de Cuenta " & cuentaID & "*", IO.SearchOption.AllDirectories).Single()
                       Assert.Contains("Balance final: RD$500.00", IO.File.ReadAllText(archivo))
                       ' The whole file, Base64-encoded, must appear in the captured exchange,
                       ' which proves it was attached unchanged.
                       Assert.Contains(Convert.ToBase64String(IO.File.ReadAllBytes(archivo)), oSmtp.Result)
                       ' The confirmation names the recipient's address.
                       Assert.Contains("El estado de cuenta se envió a rosa@example.com.", Prueba.mensajes)
                   End Sub)
    End Sub

    ''' <summary>El Numero de la primera y de la última fila que la lista muestra.</summary>
    Private Function pagina(oCuentas As GarveLin.DepositsControl) As String
        ' SubItems(7) holds the Numero column. With 45 rows, the newest page gives "45 26".
        Dim oItems = oCuentas.ListTransacciones.Items
        ' Throws on an empty list; every caller has loaded rows first.
        Return oItems(0).SubItems(7).Text & " " & oItems(oItems.Count - 1).SubItems(7).Text
    End Function

    ''' <summary>Entra a la pestaña de cuentas, hace la prueba con ella y cierra la sesión.</summary>
    Private Sub conCuentas(probar As Action(Of GarveLin.frmPresTent, GarveLin.DepositsControl))
        ' The session is opened before Try, so if opening fails there is nothing to close.
        Dim PTent As GarveLin.frmPresTent = abrirCuentas()
        Try
            ' The Finally block disposes the main form even when an assertion fails, so the next
            ' test starts a fresh session.
            probar(PTent, PTent.oCuentasControl)
        Finally
            cerrar(PTent)
        End Try
    End Sub

    ''' <summary>Entra al programa y a la pestaña de cuentas.</summary>
    Private Function abrirCuentas() As GarveLin.frmPresTent
        ' iniciarSesion returns the main form with the session open.
        Dim PTent As GarveLin.frmPresTent = Prueba.iniciarSesion()
        ' La moneda de la empresa: sin ella frmCuenta no sabe nombrar la moneda nacional.
        Config.curConf.curMoneda = "es-DO"
        ' The thread culture is also set to es-DO, so amounts formatted on this thread use "RD$",
        ' as the assertions expect.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-DO")
        ' Dialogs opened while the tab loads are handled by the False handler.
        Using Prueba.contestar(Function(f) False)
            PTent.tabFrame.SelectedTab = PTent.TabCuentas
            ' DoEvents lets the tab-change handlers run and fill the control before the test uses
            ' it.
            Application.DoEvents()
        End Using
        Return PTent
    End Function

    ''' <summary>
    ''' Disposing the main form can raise prompts. These are handled instead of blocking the test
    ''' run.
    ''' </summary>
    Private Sub cerrar(PTent As GarveLin.frmPresTent)
        Using Prueba.contestar(Function(f) False)
            PTent.Dispose()
        End Using
    End Sub

    ''' <summary>Un cliente escrito directamente en la base, para elegirlo en las listas.</summary>
    Private Function nuevoCliente(PTent As GarveLin.frmPresTent, nombres As String, apellidos As String) As Integer
        ' The client is written through the typed dataset, with no UI involved.
        Dim oTabla As New ClientesDS.spClientesDataTable
        Dim oFila As ClientesDS.spClientesRow = oTabla.NewspClientesRow()
        oFila.Nombres = nombres
        oFila.Apellidos = apellidos
        ' A birth date is set on every client; the value itself is arbitrary.
        oFila.FechaDeNacimiento = #3/4/1980#
        oTabla.AddspClientesRow(oFila)
        PTent.oLoans.spClientesTA.Update(oFila)
        ' The ID is found by full name. If several clients share the name, the first search result
        ' is returned.
        Return PTent.oLoans.spClientesTA.spClientesBuscarNombreCompleto(nombres & " " & apellidos)(0).ClienteID
    End Function

    ''' <summary>
    ''' Crear Cuenta: una cuenta de ahorro mensual con ese titular, cotitular y tasa. Devuelve el
    ''' número con que se guardó.
    ''' </summary>
    Private Function crearCuenta(PTent As GarveLin.frmPresTent, titular As Integer?, cotitular As Integer?, tasa As String) As String
        ' elegido is shared with the frmItemList branch. It is set to the holder before the holder
        ' link is pressed and to the co-holder before the second link, so each list search uses
        ' the right ID.
        Dim elegido As Integer? = Nothing
        Using Prueba.contestar(Function(f)
                                   If TypeOf f Is GarveLin.frmCuenta Then
                                       Dim oForm = CType(f, GarveLin.frmCuenta)
                                       ' Queued with BeginInvoke so the fields are filled once the
                                       ' modal form is shown.
                                       oForm.BeginInvoke(Sub()
                                                             ' Index 1 is the type that the first test stores as
                                                             ' TipoDeCuenta.Ahorros, and frequency index 5 is the
                                                             ' monthly option named in the summary.
                                                             oForm.cbxTipoDeCuenta.SelectedIndex = 1
                                                             oForm.cbxFrecuencia.SelectedIndex = 5
                                                             oForm.txtTasa.Text = tasa
                                                             elegido = titular
                                                             ' The list opened by this link reads elegido while
                                                             ' this action is running.
                                                             If titular.HasValue Then pulsar(oForm.lnkTitualdo)
                                                             elegido = cotitular
                                                             If cotitular.HasValue Then pulsar(oForm.lnkCoTitulado)
                                                             oForm.cmdCrearCuenta.PerformClick()
                                                             ' Closing the form ends the modal call, even when
                                                             ' validation kept it open.
                                                             If Not oForm.IsDisposed Then oForm.Close()
                                                         End Sub)
                                   ElseIf TypeOf f Is CoreBase.frmItemList Then
                                       Dim oLista = CType(f, CoreBase.frmItemList)
                                       oLista.txtBuscar.Text = CStr(elegido)
                                       oLista.btnAceptar.PerformClick()
                                   Else
                                       Return False
                                   End If
                                   Return True
                               End Function)
            PTent.oCuentasControl.CrearCuentaToolButton.PerformClick()
        End Using
        ' Without a holder there is nothing to look up.
        If Not titular.HasValue Then Return Nothing
        ' FirstOrDefault with ?. returns Nothing when the save was refused, for example with an
        ' empty rate.
        Return PTent.oLoans.spCuentasTA.spCuentasTituladoID(titular.Value).FirstOrDefault()?.CuentaID
    End Function

    ''' <summary>Un depósito o un retiro por su enlace junto a la cuenta de la lista.</summary>
    Private Sub transaccion(oCuentas As GarveLin.DepositsControl, oEnlace As LinkLabel, monto As String)
        ' Always selects the first account in the list. Tests that need another account filter the
        ' list beforehand.
        elegir(oCuentas.ListCuentas, 0)
        ' frmTrans is filled once it is showing. The amount is a string, so the form's own parsing
        ' is what gets tested.
        Using Prueba.contestar(alMostrarse(Of CoreBase.frmTrans)(Sub(oForm)
                                                                    oForm.txtMonto.Text = monto
                                                                    oForm.cmdAceptar.PerformClick()
                                                                    ' An accepted transaction may close the form by
                                                                    ' itself. A refused one stays open and is closed
                                                                    ' here.
                                                                    If Not oForm.IsDisposed Then oForm.Close()
                                                                End Sub))
            pulsar(oEnlace)
        End Using
    End Sub

    ''' <summary>Un responder que atiende las ventanas de tipo T con la acción, cuando ya se muestran (BeginInvoke).</summary>
    Private Function alMostrarse(Of T As Form)(accion As Action(Of T)) As Func(Of Form, Boolean)
        ' Returns True only for forms of type T, leaving every other form to contestar.
        Return Function(f)
                   Dim oForm = TryCast(f, T)
                   If oForm Is Nothing Then Return False
                   ' BeginInvoke defers the action until the modal form has started its message
                   ' loop.
                   oForm.BeginInvoke(Sub() accion(oForm))
                   Return True
               End Function
    End Function

    Private Sub elegir(oLista As ListView, indice As Integer)
        ' Clearing first leaves exactly one item selected, whatever was selected before.
        oLista.SelectedItems.Clear()
        ' Setting Focused as well as Selected moves the list's current item the same way a user
        ' click would.
        oLista.Items(indice).Focused = True
        oLista.Items(indice).Selected = True
    End Sub

    ''' <summary>Pulsa un enlace como lo haría el usuario (LinkClicked).</summary>
    Private Sub pulsar(oEnlace As LinkLabel)
        ' Calls the protected OnLinkClicked with the link's first Links entry, which raises
        ' LinkClicked as a real click does. Throws if the label has no links.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(oEnlace, {New LinkLabelLinkClickedEventArgs(oEnlace.Links(0))})
    End Sub

    ''' <summary>
    ''' Opens a fresh connection with the adapter's connection string for each call. Used for
    ''' SELECTs and also for INSERTs, where the result is ignored.
    ''' </summary>
    Private Function escalar(PTent As GarveLin.frmPresTent, sql As String, ParamArray valores() As Object) As Object
        Using oConexion As New Npgsql.NpgsqlConnection(PTent.oLoans.spCuentasTA.ConnectionString)
            oConexion.Open()
            Using oComando As New Npgsql.NpgsqlCommand(sql, oConexion)
                For i As Integer = 0 To valores.Length - 1
                    ' Values bind to @p0, @p1… in the order they are passed.
                    oComando.Parameters.AddWithValue("p" & i, valores(i))
                Next
                ' ExecuteScalar returns the first column of the first row, which is how the
                ' reversing debit is read back.
                Return oComando.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Mientras dure, contesta Sí a cada MessageBox (y guarda su texto en Prueba.mensajes) y cierra las demás ventanas modales.</summary>
    Private Function confirmar() As IDisposable
        ' Every handled form returns False, so every form goes to contestar's own handling, with
        ' si:=True answering Yes.
        Return Prueba.contestar(Function(oForm) False, si:=True)
    End Function

End Class
