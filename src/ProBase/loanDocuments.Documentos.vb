Imports CoreDB
Imports coreTypes
Imports Debug
Imports Word = Microsoft.Office.Interop.Word

Namespace Global.ProBase

    ''' <summary>Los documentos de los préstamos y las cuentas: contratos, actos, cartas, copias digitales, correos y mensajes.</summary>
    Partial Public Class loanDocuments

        ' Estado de un cargo ya saldado (spCuotas, spMoras, ... y spPagosView: "Estado 4 = saldado").
        Private Const estadoSaldado As Short = 4

#Region "Word y carpetas"
        ''' <summary>La instancia de Word del documento en curso (CreateObject("Word.Application")).</summary>
        Public oWord As Word.Application
        ''' <summary>El documento abierto por openOfficeFile.</summary>
        Public oDoc As Word.Document
        ''' <summary>La ruta del último documento o copia digital que se guardó.</summary>
        Public filePath As String
        ''' <summary>
        ''' Builds the loan and account documents, sends them by e-mail or WhatsApp, and stores and
        ''' opens digital copies in the company data folder. Each document starts as a dictionary of
        ''' bracketed markers: marcadoresDePrestamo or marcadoresDeCuenta fill the common ones, and
        ''' the caller adds its own. crearDocumento then opens a template through openOfficeFile,
        ''' replaces every marker with Word's find-and-replace, saves, and may print. After that the
        ''' caller reports the path, mails the file, or moves the loan to a pending legal state. The
        ''' fields oWord, oDoc and filePath are shared by these calls, and filePath always ends at
        ''' the last document or copy written.
        ''' </summary>
        Public oReportes As New Reportes

        ''' <summary>
        ''' Phone rows of contacts, read only by retrieveWhatsAPPphoneNumber to pick the number used
        ''' for the WhatsApp messages and for the client's telephone marker.
        ''' </summary>
        Private spTelefoniaTA As New ContactsDSTableAdapters.spTelefoniaTableAdapter
        ''' <summary>
        ''' E-mail rows of contacts, read only by correoDeCliente when a document or account
        ''' statement has to be mailed to a client.
        ''' </summary>
        Private spEmailTA As New ContactsDSTableAdapters.spEmailTableAdapter
        ''' <summary>
        ''' Tax charges of a loan, which itinerarioDePagos sums per installment number for the
        ''' detailed payment schedule.
        ''' </summary>
        Private spImpuestosTA As New cobrosDSTableAdapters.spImpuestosTableAdapter

        ''' <summary>La carpeta de datos de la empresa.</summary>
        Public ReadOnly Property rootDataDir As String
            Get
                ' Read from the configuration on every access and never cached, so a change to
                ' Config.curConf.dataDir takes effect at once.
                Return Config.curConf.dataDir
            End Get
        End Property

        ''' <summary>
        ''' Prepara la automatización de Word: aquí Word es el sustituto que va junto al programa, así
        ''' que basta con comprobar que se puede crear y cerrar, y anotarlo en la configuración.
        ''' </summary>
        Public Sub installAssemblies()
            ' The Word instance created here is only a probe. It is quit without saving right
            ' away, and the flag is set only when both creation and Quit succeed.
            Try
                Dim oPrueba As Word.Application = CreateObject("Word.Application")
                oPrueba.Quit(False)
                ' Set only on success. If CreateObject or Quit fails, the catch below logs the
                ' error with display forced on and leaves assembliesInstalled as it was.
                Config.curConf.assembliesInstalled = True
                debugg.handleMessage("Los componentes de documentos están listos. Vuelva a crear el documento.")
            Catch ex As Exception
                ' The True argument shows the failure to the user regardless of the
                ' displayMessages setting.
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Abre en oDoc el documento rutaDestino. Con nuevo (o si el archivo no existe) lo crea a
        ''' partir del modelo rutaPlantilla y lo guarda ya con ese nombre; si no, abre el que existe.
        ''' Crea oWord si no hay una instancia.
        ''' </summary>
        Public Sub openOfficeFile(rutaDestino As String, nombreArchivo As String, rutaPlantilla As String, plantilla As templateFiles, nuevo As Boolean)
            ' Both paths are resolved through IOBase.rutaLocal before any file test, so the
            ' existence checks, Add, SaveAs and Open all see the same form of each path.
            Dim destino As String = IOBase.rutaLocal(rutaDestino)
            Dim modelo As String = IOBase.rutaLocal(rutaPlantilla)

            ' Reuses an existing instance. crearDocumento always assigns a fresh instance before
            ' calling here, so this branch only creates one when a caller has not.
            If oWord Is Nothing Then oWord = CreateObject("Word.Application")
            ' The destination folder must exist before SaveAs. CreateDirectory does nothing when
            ' the folder is already there.
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(destino))

            ' With nuevo set, the document is regenerated from the template and SaveAs overwrites
            ' any earlier file at destino. A missing destination also falls back to the template,
            ' even when nuevo is False.
            If nuevo OrElse Not IO.File.Exists(destino) Then
                If Not IO.File.Exists(modelo) Then
                    ' The message names the document and, unless plantilla is ninguno, the
                    ' template kind. The exception's FileName carries the resolved template path.
                    Throw New IO.FileNotFoundException("No se encuentra el modelo del documento " & nombreArchivo & If(plantilla = templateFiles.ninguno, "", " (" & plantilla.ToString & ")") & ": " & modelo, modelo)
                End If
                ' Documents.Add creates a new document based on the template, so the template file
                ' itself stays untouched. SaveAs then binds the new document to destino.
                oDoc = oWord.Documents.Add(modelo)
                oDoc.SaveAs(FileName:=destino)
            Else
                ' An existing file is opened as it is. No markers are replaced on this path.
                oDoc = oWord.Documents.Open(destino)
            End If
            ' Reached only when no exception was thrown above, so a failed open leaves filePath at
            ' its previous value.
            filePath = destino
        End Sub

        ''' <summary>
        ''' Crea un documento del modelo (relativo a IOBase.templateDir) en la carpeta, reemplaza cada
        ''' marcador por su valor, lo guarda, lo imprime si se pide y devuelve su ruta.
        ''' </summary>
        Private Function crearDocumento(modelo As String, carpeta As String, nombre As String, marcadores As Dictionary(Of String, String), imprimir As Boolean) As String
            ' The name is cleaned by IOBase.nombreDeArchivo and given a .txt extension, the same
            ' extension as the templates under IOBase.templateDir.
            Dim ruta As String = IO.Path.Combine(carpeta, IOBase.nombreDeArchivo(nombre) & ".txt")
            ' Each document gets its own Word instance, which replaces whatever oWord held. The
            ' Finally block quits it, so no instance outlives this call.
            oWord = CreateObject("Word.Application")
            Try
                ' Word stays hidden during the replacements, save and print. Nothing is shown to
                ' the user from here.
                oWord.Visible = False
                openOfficeFile(ruta, nombre, IO.Path.Combine(IOBase.templateDir, modelo), templateFiles.ninguno, True)
                ' The Find object of the Selection is used with Wrap set to continue and Replace
                ' set to all. Each Execute therefore replaces every occurrence of its marker in
                ' the document, wherever the cursor is.
                With oWord.Selection.Find
                    .ClearFormatting()
                    ' Markers are replaced in dictionary order. If a value contains the text of a
                    ' marker that comes later, that later replacement also applies inside the
                    ' inserted value.
                    For Each oMarcador As KeyValuePair(Of String, String) In marcadores
                        ' MatchCase means [fecha] does not match [Fecha]. A Nothing value becomes
                        ' an empty string, so that marker disappears. Markers missing from the
                        ' dictionary stay in the text as written.
                        .Execute(FindText:=oMarcador.Key, MatchCase:=True, Forward:=True, Wrap:=Word.WdFindWrap.wdFindContinue,
                                 ReplaceWith:=If(oMarcador.Value, ""), Replace:=Word.WdReplace.wdReplaceAll)
                    Next
                End With
                ' Saved before printing, so the printed copy and the file on disk hold the same
                ' text. Close(False) then discards nothing further and raises no save prompt.
                oDoc.Save()
                If imprimir Then oDoc.PrintOut()
                oDoc.Close(False)
                ' filePath ends at the generated document, which is the path callers later mail or
                ' show.
                filePath = ruta
                Return ruta
            Finally
                ' Runs even when Find, Save or PrintOut throws, so the hidden Word instance is
                ' always quit. The exception still reaches the caller's Try, which logs it.
                oWord.Quit(False)
            End Try
        End Function

        ' La carpeta de documentos de un préstamo o una cuenta.
        Private Function carpetaDeDocumentos(ParamArray partes() As String) As String
            ' Prefixes Documentos to the given parts. For example ("Prestamos", "123") becomes
            ' carpetaDeDatos("Documentos", "Prestamos", "123"), and ("Resumenes") becomes
            ' Documentos\Resumenes.
            Return IOBase.carpetaDeDatos({"Documentos"}.Concat(partes).ToArray())
        End Function

        ' Se imprime cuando el parámetro imprimir_Contratos lo pide; si no, sólo se guarda.
        Private Function imprimirDocumentos() As Boolean
            ' When the parameter is not stored, the default False is used, so documents are only
            ' saved. The stored value is converted with CBool.
            Return CBool(downloadParametro(Parametros.imprimir_Contratos, False))
        End Function

        Private Sub avisarDocumento(titulo As String, ruta As String, impreso As Boolean)
            ' Single user message. The printer phrase is added only when impreso is True,
            ' otherwise the sentence simply ends after the path.
            debugg.handleMessage("El documento """ & titulo & """ se guardó en " & ruta & If(impreso, " y se envió a la impresora.", "."))
        End Sub
#End Region

#Region "Datos de los documentos"
        ''' <summary>Lo que debe un préstamo a la fecha de hoy, contado de sus cargos y abonos.</summary>
        Public Class saldoDePrestamo
            ''' <summary>
            ''' Sum of the pending amount of every unsettled charge of any type.
            ''' </summary>
            Public balance As Decimal
            ''' <summary>
            ''' Part of balance due before today, counting moras and gastos as well as installments.
            ''' </summary>
            Public montoAtrasado As Decimal
            ''' <summary>
            ''' Counts only charges of type Cuota that are due before today and still have something
            ''' pending.
            ''' </summary>
            Public cuotasAtrasadas As Integer
            ''' <summary>
            ''' Installments due today or later that still have something pending.
            ''' </summary>
            Public cuotasPendientes As Integer
            ''' <summary>
            ''' Date.MinValue means no future installment is pending. Callers test for it to leave
            ''' dates and sentences blank.
            ''' </summary>
            Public proximoVencimiento As Date = Date.MinValue
            ''' <summary>
            ''' Pending amount of the installment at proximoVencimiento, or zero when there is none.
            ''' </summary>
            Public montoProximaCuota As Decimal
        End Class

        ''' <summary>El saldo del préstamo: cargos no saldados (ni desactivados ni eliminados) menos descuentos y abonos vigentes.</summary>
        Public Function calcularSaldoDelDocumento(prestamoID As String) As saldoDePrestamo
            Dim oSaldo As New saldoDePrestamo
            ' Every charge of the loan is loaded except those in the deactivated or deleted
            ' states.
            Dim oCargos As prestamosDS.spPagosViewDataTable = spPagosViewTA.spPagosViewPrestamoIDNotEstados(prestamoID, cargoDesactivado, cargoEliminado)
            ' Only abonos in the vigente state are counted, so voided payments do not reduce what
            ' is owed.
            Dim oAbonos As cobrosDS.spAbonosDataTable = spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoID)

            ' A settled charge is skipped outright, even if its abonos do not add up to its
            ' amount.
            For Each oCargo As prestamosDS.spPagosViewRow In oCargos.Where(Function(c) c.Estado <> estadoSaldado)
                ' Abonos are matched to the charge through CuotaID equal to PagoID, and partial
                ' payments are summed. For example, 300 and 200 give 500.
                Dim abonado As Decimal = oAbonos.Where(Function(a) a.CuotaID = oCargo.PagoID).Sum(Function(a) a.Abono)
                ' Example: Monto 1000, Descuento 100 and abonos of 500 give a pending amount of
                ' 400.
                Dim pendiente As Decimal = oCargo.Monto - oCargo.Descuento - abonado
                ' A charge that is fully covered or overpaid contributes nothing to any total and
                ' is not counted as late.
                If pendiente <= 0 Then Continue For

                oSaldo.balance += pendiente
                Dim esCuota As Boolean = (oCargo.TipoDeCuota = TipoDeCobro.Cuota)
                ' Only dates are compared, so a charge due today is not overdue. If it is an
                ' installment, it counts as pending instead.
                If oCargo.Fecha.Date < currentDate Then
                    ' Every charge type adds to the overdue amount, but only installments add to
                    ' the overdue count.
                    oSaldo.montoAtrasado += pendiente
                    If esCuota Then oSaldo.cuotasAtrasadas += 1
                ElseIf esCuota Then
                    oSaldo.cuotasPendientes += 1
                    ' The earliest future installment wins, and on equal dates the first one met
                    ' is kept. For example, pending installments due on the 10th and then the 5th
                    ' end with the 5th and its pending amount.
                    If oSaldo.proximoVencimiento = Date.MinValue OrElse oCargo.Fecha < oSaldo.proximoVencimiento Then
                        oSaldo.proximoVencimiento = oCargo.Fecha
                        oSaldo.montoProximaCuota = pendiente
                    End If
                End If
            Next
            Return oSaldo
        End Function

        ' La cultura de la moneda del préstamo o la cuenta (la del sistema si no tiene).
        Private Function culturaDe(cultura As String) As Globalization.CultureInfo
            Try
                ' An empty culture name falls back to the one the configuration returns for
                ' Nothing.
                Return New Globalization.CultureInfo(If(String.IsNullOrEmpty(cultura), Config.curConf.getCultureInfo(Nothing), cultura))
            Catch ex As Globalization.CultureNotFoundException
                ' An unknown culture name gives the current culture instead of failing the
                ' document. Only CultureNotFoundException is caught here.
                Return Globalization.CultureInfo.CurrentCulture
            End Try
        End Function

        ' La cifra con la moneda del préstamo o la cuenta.
        Private Function moneda(monto As Decimal, cultura As String) As String
            ' The format is "C" followed by the configured decimal places. With 2 places it is
            ' "C2", which formats 1234.5 with the culture's currency symbol and two decimals.
            Return monto.ToString("C" & Config.curConf.decimalPlaces, culturaDe(cultura))
        End Function

        ' La fecha larga en el idioma de la moneda del documento, no en el del sistema.
        Private Function fechaLarga(fecha As Date, cultura As String) As String
            ' "D" is the culture's long date pattern, so month and weekday names follow the loan
            ' or account currency culture.
            Return fecha.ToString("D", culturaDe(cultura))
        End Function

        ' La cifra en letras y en números cuando los contratos deletrean las cifras; si no, en números.
        Private Function cifra(monto As Decimal, cultura As String) As String
            If Config.curConf.deletrearCifrasEnContratos Then
                ' The amount is rounded to the configured decimal places before readNumber spells
                ' it. The currency figure follows in parentheses, right after the spelled text.
                Return Config.spellNumber.readNumber(Decimal.Round(monto, Config.curConf.decimalPlaces)) & "(" & moneda(monto, cultura) & ")"
            End If
            Return moneda(monto, cultura)
        End Function

        ' El nombre del tipo de cargo: TipoDeCobro da varios nombres a un valor (Cuota y Moras son 4).
        Private Function nombreDeCobro(tipo As Integer) As String
            ' Select Case takes the first matching case, so each value listed here always gets its
            ' fixed name, whichever of the shared enum names it has.
            Select Case tipo
                Case TipoDeCobro.Cuota : Return "Cuota"
                Case TipoDeCobro.Mora : Return "Mora"
                Case TipoDeCobro.Gasto : Return "Gasto"
                ' Any other value goes through Enum.GetName, which returns Nothing when no member
                ' has that value.
                Case Else : Return [Enum].GetName(GetType(TipoDeCobro), tipo)
            End Select
        End Function

        Private Function nombreDeEmpleado(empleadoID As Integer) As String
            ' An ID of zero means no employee is assigned. It yields an empty name without
            ' querying the database.
            If empleadoID = 0 Then Return ""
            Return spEmpleadosTA.spEmpleadoNombre(empleadoID)
        End Function

        ' La primera dirección de la entidad: la de residencia si la hay.
        Private Function direccionDe(entidadID As Long, entidad As Entidades) As String
            ' Addresses are loaded for that entity ID and entity kind. No rows give an empty
            ' string.
            Dim oTabla As ContactsDS.spDireccionesDataTable = spDireccionesTA.spDireccionesEntidadID(entidadID, entidad)
            If oTabla.Count = 0 Then Return ""
            ' The residence address sorts first. OrderBy is stable, so among equal keys the table
            ' order decides.
            Dim oFila As ContactsDS.spDireccionesRow = oTabla.Rows.Cast(Of ContactsDS.spDireccionesRow).OrderBy(Function(d) If(d.Estado = estadoDeDireccion.residencia, 0, 1)).First
            ' Only the non-blank parts are joined with a comma and a space, so a missing sector or
            ' city leaves no empty gaps.
            Return String.Join(", ", {oFila.Direccion, oFila.Sector, oFila.Ciudad, oFila.Provincia, oFila.Pais}.Where(Function(s) Not String.IsNullOrWhiteSpace(s)))
        End Function

        ''' <summary>
        ''' Fills the marker keys built from the prefix, for example [ClienteNombre] or
        ''' [TitularCedula], into the caller's dictionary.
        ''' </summary>
        Private Sub marcadoresDePersona(marcadores As Dictionary(Of String, String), prefijo As String, clienteID As Integer)
            ' The client is looked up by ID and then found in the returned table, which gives
            ' Nothing when no row matches.
            Dim oCliente As ClientesDS.spClientesRow = spClientesTA.spClienteID(clienteID).FindByClienteID(clienteID)
            ' When the client row is missing, only the name is set, to empty. Nacionalidad and
            ' Profesion are not added in that case.
            If oCliente Is Nothing Then
                marcadores("[" & prefijo & "Nombre]") = ""
            Else
                marcadores("[" & prefijo & "Nombre]") = oCliente.Nombres & " " & oCliente.Apellidos
                marcadores("[" & prefijo & "Nacionalidad]") = oCliente.PaisNacimiento
                marcadores("[" & prefijo & "Profesion]") = oCliente.Profesion
            End If
            ' The ID card, address and phone lookups run whether or not the client row was found.
            marcadores("[" & prefijo & "Cedula]") = spIDCardsTA.spIDCardPrimaria(clienteID, Entidades.Clientes, IDCards.cedula)
            marcadores("[" & prefijo & "Direccion]") = direccionDe(clienteID, Entidades.Clientes)
            ' Uses the same choice as the WhatsApp sending, so the phone printed in documents is
            ' the one messages go to.
            marcadores("[" & prefijo & "Telefono]") = retrieveWhatsAPPphoneNumber(clienteID)
        End Sub

        ''' <summary>Los marcadores comunes de los documentos de un préstamo: empresa, partes, montos, fechas y saldo.</summary>
        Private Function marcadoresDePrestamo(oRow As prestamosDS.spPrestamosRow) As Dictionary(Of String, String)
            ' A new dictionary is built for each document, so markers added by one caller never
            ' leak into another.
            Dim m As New Dictionary(Of String, String)
            ' The loan's currency culture drives every amount and the long date below.
            Dim cultura As String = oRow.Moneda
            m("[Empresa]") = CStr(downloadParametro(Parametros.NombreDeEmpresa, ""))
            m("[Fecha]") = fechaLarga(currentDate, cultura)
            m("[FechaCorta]") = Config.curConf.shortFecha(currentDate)
            ' Spelled day plus digits. For the 15th this gives readNumber's text for 15, trimmed,
            ' then " (15)".
            m("[Dia]") = Config.spellNumber.readNumber(currentDate.Day).Trim & " (" & currentDate.Day & ")"
            ' The month name comes from the loan currency culture, not the system culture.
            m("[Mes]") = currentDate.ToString("MMMM", culturaDe(cultura))
            m("[Anio]") = Config.spellNumber.readNumber(currentDate.Year).Trim & " (" & currentDate.Year & ")"
            m("[PrestamoID]") = oRow.PrestamoID
            m("[Consumidor]") = Config.curConf.curConsumidor

            marcadoresDePersona(m, "Cliente", oRow.ClienteID)
            If oRow.IsGaranteIDNull Then
                ' A loan without a guarantor still clears the guarantor name, ID card, address and
                ' phone, so those markers vanish from the document.
                m("[GaranteNombre]") = "" : m("[GaranteCedula]") = "" : m("[GaranteDireccion]") = "" : m("[GaranteTelefono]") = ""
            Else
                marcadoresDePersona(m, "Garante", oRow.GaranteID)
            End If

            ' Each amount appears twice: as a currency figure, and through cifra, which also
            ' spells it when the configuration asks for spelled figures.
            m("[MontoPrestamo]") = moneda(oRow.MontoPrestamo, cultura)
            m("[MontoPrestamoLetras]") = cifra(oRow.MontoPrestamo, cultura)
            m("[MontoAprobado]") = moneda(oRow.MontoAprobado, cultura)
            m("[MontoAprobadoLetras]") = cifra(oRow.MontoAprobado, cultura)
            m("[MontoCuota]") = moneda(oRow.MontoPorPagos, cultura)
            m("[MontoCuotaLetras]") = cifra(oRow.MontoPorPagos, cultura)
            m("[MontoTotal]") = moneda(oRow.MontoEstimadoAlTermino, cultura)
            m("[MontoTotalLetras]") = cifra(oRow.MontoEstimadoAlTermino, cultura)
            m("[MontoCobrado]") = moneda(oRow.MontoCobrado, cultura)
            m("[CostosDeCierre]") = moneda(oRow.CostosDeCierre, cultura)
            m("[CantidadDeCuotas]") = CStr(oRow.CantidadDeCuotas)
            m("[FrecuenciaDePagos]") = [Enum].GetName(GetType(FrecuenciaDePagos), oRow.FrecuenciaDePagos)
            ' Interest and the late-payment percentage get a literal percent sign after the
            ' number.
            m("[Interes]") = Config.curConf.smoothDecimals(oRow.Interes) & "%"
            m("[Termino]") = Config.curConf.smoothDecimals(oRow.Termino)
            m("[PorcentajeMoratorio]") = Config.curConf.smoothDecimals(porcentajeDeMora(oRow)) & "%"
            m("[FechaDelPrestamo]") = Config.curConf.shortFecha(oRow.Fecha)
            ' Null plate and chassis values become empty strings.
            m("[Placa]") = If(oRow.Placa, "")
            m("[Chasis]") = If(oRow.Chasis, "")
            m("[PlacaNombre]") = Config.curConf.PrestamoPlacaNombre
            m("[SerieNombre]") = Config.curConf.PrestamoSerieNombre

            ' The installments kept by cuotasVigentes supply the first and last due dates from the
            ' first and last entries of that list. An empty list leaves both dates blank.
            Dim oCuotas As List(Of prestamosDS.spCuotasRow) = cuotasVigentes(spCuotasTA.spCuotasPrestamoID(oRow.PrestamoID))
            m("[FechaPrimeraCuota]") = If(oCuotas.Count > 0, Config.curConf.shortFecha(oCuotas(0).Fecha), "")
            m("[FechaUltimaCuota]") = If(oCuotas.Count > 0, Config.curConf.shortFecha(oCuotas(oCuotas.Count - 1).Fecha), "")

            ' Cobrador and Encargado are read without a null check. The other roles below test
            ' their null column before reading it.
            m("[Cobrador]") = nombreDeEmpleado(oRow.EmpleadoID)
            m("[Encargado]") = nombreDeEmpleado(oRow.DirectorID)
            m("[Notario]") = If(oRow.IsNotarioIDNull, "", nombreDeEmpleado(oRow.NotarioID))
            m("[FirmaLegal]") = If(oRow.IsFirmaLegalIDNull, "", nombreDeEmpleado(oRow.FirmaLegalID))
            m("[Alguacil]") = If(oRow.IsAlguacilIDNull, "", nombreDeEmpleado(oRow.AlguacilID))
            m("[Testigo1]") = If(oRow.IsTestigoUnoIDNull, "", nombreDeEmpleado(oRow.TestigoUnoID))
            m("[Testigo2]") = If(oRow.IsTestigoDosIDNull, "", nombreDeEmpleado(oRow.TestigoDosID))

            ' The balance is computed again for each document, from the charges and vigente abonos
            ' as they stand now.
            Dim oSaldo As saldoDePrestamo = calcularSaldoDelDocumento(oRow.PrestamoID)
            m("[Balance]") = moneda(oSaldo.balance, cultura)
            m("[BalanceLetras]") = cifra(oSaldo.balance, cultura)
            m("[MontoAtrasado]") = moneda(oSaldo.montoAtrasado, cultura)
            m("[MontoAtrasadoLetras]") = cifra(oSaldo.montoAtrasado, cultura)
            m("[CuotasAtrasadas]") = CStr(oSaldo.cuotasAtrasadas)
            ' With no future installment pending, the due date is blank rather than a formatted
            ' minimum date.
            m("[ProximoVencimiento]") = If(oSaldo.proximoVencimiento = Date.MinValue, "", Config.curConf.shortFecha(oSaldo.proximoVencimiento))
            m("[MontoProximaCuota]") = moneda(oSaldo.montoProximaCuota, cultura)
            ' Con todas las cuotas vencidas no hay próxima cuota: la frase no va.
            m("[ProximaCuota]") = If(oSaldo.proximoVencimiento = Date.MinValue, "", " Su próxima cuota de " & m("[MontoProximaCuota]") & " vence el " & m("[ProximoVencimiento]") & ".")
            Return m
        End Function

        ' El préstamo del documento: el del contrato o, sin contrato, el préstamo corriente (curPrestamoID).
        Private Function prestamoDelDocumento(oContrato As loanBase.unContrato) As prestamosDS.spPrestamosRow
            ' A contract that carries its loan row takes precedence over the current loan ID.
            If oContrato IsNot Nothing AndAlso oContrato.PrestamoRow IsNot Nothing Then Return oContrato.PrestamoRow
            ' These exceptions are caught by the calling document methods, which log them and show
            ' them to the user.
            If String.IsNullOrEmpty(curPrestamoID) Then Throw New Exception("Debe seleccionar un préstamo.")
            ' Looks the loan up by curPrestamoID and finds its row in the returned table.
            Dim oRow As prestamosDS.spPrestamosRow = spPrestamosTA.spPrestamoID(curPrestamoID).FindByPrestamoID(curPrestamoID)
            If oRow Is Nothing Then Throw New Exception("No se encuentra el préstamo " & curPrestamoID & ".")
            Return oRow
        End Function

        ' La ventana principal abierta, para los datos que el menú deja en ella.
        Private Function ventanaPrincipal() As GarveLin.frmPresTent
            ' The first open main window, or Nothing when none is open. The callers decide which
            ' actions need it.
            Return Application.OpenForms.OfType(Of GarveLin.frmPresTent)().FirstOrDefault()
        End Function
#End Region

#Region "Documentos de préstamos"
        ''' <summary>
        ''' Crea el documento tipoDeDocumento del préstamo del contrato (o del préstamo corriente sin
        ''' contrato). acto es el TipoDeActo de los contratos, o el recurso que entrega los avisos.
        ''' Los avisos "por email" se mandan al correo del cliente; los demás se guardan en la
        ''' carpeta del préstamo y se imprimen si el parámetro imprimir_Contratos lo pide.
        ''' </summary>
        Public Sub selectDoc(tipo As tipoDeDocumento, oContrato As loanBase.unContrato, montoDelDocumento As Decimal, acto As Integer)
            Try
                ' Los actos legales son del préstamo para el que se llenó su formulario.
                Dim oVentana As GarveLin.frmPresTent = ventanaPrincipal()
                ' Empty means the document is not a legal act. Nothing means it is a legal act
                ' whose form data is missing.
                Dim prestamoDelActo As String = prestamoDeActoLegal(tipo, oVentana)
                If prestamoDelActo Is Nothing Then
                    debugg.handleMessage("Faltan los datos del acto (" & DocPortes.Notificaciones.titulo(tipo, TipoDeActo.Ninguno) & "): el documento no se creó.")
                    Exit Sub
                End If
                ' The act's loan becomes the current loan before prestamoDelDocumento runs. A
                ' contract that carries its own row still wins over it.
                If prestamoDelActo <> "" Then curPrestamoID = prestamoDelActo
                Dim oRow As prestamosDS.spPrestamosRow = prestamoDelDocumento(oContrato)
                ' The title depends on both the document type and the act, and it is used in the
                ' marker, the file name, the e-mail subject and the messages.
                Dim titulo As String = DocPortes.Notificaciones.titulo(tipo, CType(acto, TipoDeActo))
                Dim m As Dictionary(Of String, String) = marcadoresDePrestamo(oRow)
                ' The document amount is formatted in the loan's currency. crearDemanda passes
                ' zero.
                m("[MontoDelDocumento]") = cifra(montoDelDocumento, oRow.Moneda)
                m("[Titulo]") = titulo

                If oContrato IsNot Nothing Then
                    ' The witnesses chosen on the contract replace the names taken from the loan
                    ' row, each one only when it is set.
                    If oContrato.curPrimerTestigo IsNot Nothing Then m("[Testigo1]") = oContrato.curPrimerTestigo.Nombres & " " & oContrato.curPrimerTestigo.Apellidos
                    If oContrato.curSegundoTestigo IsNot Nothing Then m("[Testigo2]") = oContrato.curSegundoTestigo.Nombres & " " & oContrato.curSegundoTestigo.Apellidos
                End If

                ' Runs after the common markers so it can add its own keys. For the act types it
                ' reads, prestamoDeActoLegal has already checked that the window and its data are
                ' present.
                marcadoresDelActo(tipo, oRow, oVentana, m)

                ' These three types are mailed. Every other type is only saved and may be printed.
                Dim porEmail As Boolean = (tipo = tipoDeDocumento.ConfirmacionDeCreditoEnviarPorEmail OrElse
                                           tipo = tipoDeDocumento.AdvertenciaDePagoAtrasadoEnviarPorEmail OrElse
                                           tipo = tipoDeDocumento.AlertaDePagoAtrasadoPorEmail)
                ' Mailed documents are never printed, whatever imprimir_Contratos says.
                Dim imprimir As Boolean = Not porEmail AndAlso imprimirDocumentos()
                ' The file name ends with a timestamp to the second, so documents of the same
                ' title and loan made at different times do not replace each other.
                Dim ruta As String = crearDocumento(DocPortes.Notificaciones.modelo(tipo, CType(acto, TipoDeActo)),
                                                    carpetaDeDocumentos("Prestamos", oRow.PrestamoID),
                                                    titulo & " " & oRow.PrestamoID & " " & Format(currentTime, "yyyy-MM-dd HHmmss"), m, imprimir)
                ' Stays True unless mailing was requested and the client has no address. In that
                ' case the saved file remains and the state is not changed.
                Dim entregado As Boolean = True
                If porEmail Then
                    Dim correo As String = correoDeCliente(oRow.ClienteID)
                    If correo = "" Then
                        entregado = False
                        debugg.handleMessage("El cliente del préstamo " & oRow.PrestamoID & " no tiene correo electrónico registrado. El documento quedó en " & ruta & ".")
                    Else
                        ' The body is HTML and the generated file is attached. A send failure
                        ' throws and skips the message and the state change below.
                        enviarCorreo(correo, titulo & " - " & m("[Empresa]"), "<p>Adjuntamos el documento """ & titulo & """ de su préstamo " & oRow.PrestamoID & ".</p>", ruta)
                        debugg.handleMessage("El documento """ & titulo & """ se envió a " & correo & ".")
                    End If
                Else
                    avisarDocumento(titulo, ruta, imprimir)
                End If

                ' Un aviso o acto entregado deja el préstamo en su estado legal pendiente, que
                ' Confirmar Notificación (updateStatus) o Anular Notificación cierran después.
                Dim estadoPendiente As estadoDePrestamo
                ' The loan moves to the pending state only when the document was delivered, the
                ' type maps to a state, and the loan is not already in that state. The stage is
                ' passed on unchanged.
                If entregado AndAlso estadoDelAviso(tipo, acto, estadoPendiente) AndAlso oRow.Estado <> estadoPendiente Then
                    modificarEstado(oRow, estadoPendiente, CType(oRow.Etapa, etapaDePrestamo))
                End If
            Catch ex As Exception
                ' The True argument shows every failure to the user regardless of the
                ' displayMessages setting.
                debugg.debugLog(ex, True, Nothing)
            Finally
                ' Terminado el documento, la lista de cuotas vuelve a mostrar el detalle de los abonos.
                If ventanaPrincipal() IsNot Nothing Then ventanaPrincipal().creatingInforme = False
            End Try
        End Sub

        ' El estado legal pendiente en que queda el préstamo al entregarle ese aviso o acto.
        Private Function estadoDelAviso(tipo As tipoDeDocumento, acto As Integer, ByRef estado As estadoDePrestamo) As Boolean
            ' Maps a delivered document to the pending legal state it leaves the loan in. The out
            ' parameter is left unset whenever the result is False.
            Select Case tipo
                ' A collection notice and a mailed credit confirmation both lead to
                ' enNotificacion.
                Case tipoDeDocumento.NotificacionDeCobro, tipoDeDocumento.ConfirmacionDeCreditoEnviarPorEmail
                    estado = estadoDePrestamo.enNotificacion
                Case tipoDeDocumento.AdvertenciaDePagoAtrasadoEnviarPorEmail
                    estado = estadoDePrestamo.enAdvertencia
                Case tipoDeDocumento.contrato
                    ' A contract document changes the state only when its act is the legal notice.
                    ' Any other act leaves the state alone.
                    If acto <> TipoDeActo.AvisoLegal Then Return False
                    estado = estadoDePrestamo.enAdvertencia
                Case tipoDeDocumento.IntimacionDePago
                    estado = estadoDePrestamo.enIntimacion
                ' Both kinds of lawsuit lead to the same enDemanda state.
                Case tipoDeDocumento.DemandaJudicial, tipoDeDocumento.DemandaPagoSimple
                    estado = estadoDePrestamo.enDemanda
                Case tipoDeDocumento.embargo
                    estado = estadoDePrestamo.embargando
                Case Else
                    ' Every other document type leaves the state unchanged.
                    Return False
            End Select
            Return True
        End Function

        ''' <summary>
        ''' Un documento personalizado (acto, contrato o documento "Personalizado Uno", ...) del
        ''' préstamo, del modelo que el usuario fijó para esa ranura. Si la ranura aún no tiene
        ''' modelo, se pide el archivo de texto que lo será; queda en la carpeta de datos
        ''' (Plantillas\Personalizados). Los marcadores son los de los demás documentos del préstamo.
        ''' </summary>
        Public Sub documentoPersonalizado(oRow As prestamosDS.spPrestamosRow, ranura As String)
            Try
                ' The slot path is computed whether or not the file exists, so the template chosen
                ' below lands exactly where later calls look for it.
                Dim modelo As String = modeloPersonalizado(ranura)
                If Not IO.File.Exists(modelo) Then
                    ' Declining here ends the call silently, without a document or a message.
                    If MsgBox("No hay un modelo para """ & ranura & """. ¿Desea elegir el archivo de texto del modelo? Los marcadores entre corchetes ([ClienteNombre], [MontoAprobado], [Fecha], ...) se reemplazan con los datos del préstamo.",
                              MsgBoxStyle.YesNo, ranura) <> MsgBoxResult.Yes Then Exit Sub
                    Using oDialogo As New OpenFileDialog
                        oDialogo.Title = "Modelo de " & ranura
                        oDialogo.Filter = "Texto (*.txt)|*.txt|Todos los archivos (*.*)|*.*"
                        ' Cancelling the file dialog also ends the call without a document.
                        If oDialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
                        ' The chosen file is copied over any file at that path and becomes the
                        ' slot's template for every later call.
                        IO.File.Copy(oDialogo.FileName, modelo, True)
                    End Using
                End If
                ' Custom templates get the same markers as the other loan documents, with the slot
                ' name as their title.
                Dim m As Dictionary(Of String, String) = marcadoresDePrestamo(oRow)
                m("[Titulo]") = ranura
                Dim imprimir As Boolean = imprimirDocumentos()
                ' The template path is already absolute here. Path.Combine inside crearDocumento
                ' then keeps it as it is instead of joining it to the template folder.
                Dim ruta As String = crearDocumento(modelo, carpetaDeDocumentos("Prestamos", oRow.PrestamoID),
                                                    ranura & " " & oRow.PrestamoID & " " & Format(currentTime, "yyyy-MM-dd HHmmss"), m, imprimir)
                avisarDocumento(ranura, ruta, imprimir)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>La ruta del modelo de una ranura personalizada, en la carpeta de datos (exista o no).</summary>
        Public Function modeloPersonalizado(ranura As String) As String
            ' For the slot "Personalizado Uno" this is a file named after the slot, cleaned by
            ' nombreDeArchivo, with a .txt extension, in Plantillas\Personalizados under the data
            ' folder.
            Return IO.Path.Combine(IOBase.carpetaDeDatos("Plantillas", "Personalizados"), IOBase.nombreDeArchivo(ranura) & ".txt")
        End Function

        ' El préstamo del acto legal que la ventana principal tiene llenado: "" si el documento no
        ' es un acto legal, Nothing si es uno y sus datos faltan (el formulario se canceló).
        Private Function prestamoDeActoLegal(tipo As tipoDeDocumento, oVentana As GarveLin.frmPresTent) As String
            ' Each legal act reads its settings object from the main window. A missing window or
            ' object returns Nothing, which selectDoc reports as missing act data.
            Select Case tipo
                Case tipoDeDocumento.embargo
                    If oVentana Is Nothing OrElse oVentana.oEmbargoSet Is Nothing Then Return Nothing
                    Return oVentana.oEmbargoSet.prestamoID
                Case tipoDeDocumento.fuerzaPublica
                    If oVentana Is Nothing OrElse oVentana.oFuerzaPublicaSet Is Nothing Then Return Nothing
                    Return oVentana.oFuerzaPublicaSet.prestamoID
                Case tipoDeDocumento.Edicto
                    If oVentana Is Nothing OrElse oVentana.oEdictoSet Is Nothing Then Return Nothing
                    Return oVentana.oEdictoSet.prestamoID
                Case tipoDeDocumento.PublicaciónDeEdicto
                    If oVentana Is Nothing OrElse oVentana.oSubastaSet Is Nothing Then Return Nothing
                    Return oVentana.oSubastaSet.prestamoID
                Case tipoDeDocumento.docDacionEnPago
                    If oVentana Is Nothing OrElse oVentana.oDacionEnPago Is Nothing Then Return Nothing
                    Return oVentana.oDacionEnPago.prestamoID
                Case Else
                    ' Documents that are not legal acts return an empty string, so selectDoc keeps
                    ' the current loan.
                    Return ""
            End Select
        End Function

        ' Los datos propios de cada acto legal, de los formularios de actos (por la ventana principal).
        Private Sub marcadoresDelActo(tipo As tipoDeDocumento, oRow As prestamosDS.spPrestamosRow, oVentana As GarveLin.frmPresTent, m As Dictionary(Of String, String))
            ' Act dates are written as long dates in the loan currency culture, and act amounts go
            ' through cifra.
            Dim cultura As String = oRow.Moneda
            Select Case tipo
                Case tipoDeDocumento.embargo
                    With oVentana.oEmbargoSet
                        m("[FechaDelEmbargo]") = fechaLarga(.fechaDeEmbargo, cultura)
                        m("[LugarDelEmbargo]") = .lugarDelEmbargo
                        m("[BienesEmbargados]") = .bienesEmbargados
                        m("[CostoDelEmbargo]") = cifra(.costoDelEmbargo, cultura)
                    End With
                Case tipoDeDocumento.fuerzaPublica
                    With oVentana.oFuerzaPublicaSet
                        m("[FechaDeSolicitud]") = fechaLarga(.fechaDeSolicitud, cultura)
                        m("[Autoridad]") = .autoridad
                        m("[LugarDeEjecucion]") = .lugarDeEjecucion
                        m("[Motivo]") = .motivo
                    End With
                Case tipoDeDocumento.Edicto
                    With oVentana.oEdictoSet
                        m("[FechaDeFijacion]") = fechaLarga(.fechaDeFijacion, cultura)
                        m("[Tribunal]") = .tribunal
                        m("[LugarDeFijacion]") = .lugarDeFijacion
                    End With
                Case tipoDeDocumento.PublicaciónDeEdicto
                    With oVentana.oSubastaSet
                        m("[FechaDeSubasta]") = fechaLarga(.fechaDeSubasta, cultura)
                        m("[HoraDeSubasta]") = .horaDeSubasta
                        m("[LugarDeSubasta]") = .lugarDeSubasta
                        m("[BienesASubastar]") = .bienesASubastar
                        m("[PrecioBase]") = cifra(.precioBase, cultura)
                    End With
                Case tipoDeDocumento.docDacionEnPago
                    With oVentana.oDacionEnPago
                        m("[FechaDeDacion]") = fechaLarga(.fechaDeDacion, cultura)
                        m("[BienesEntregados]") = .bienesEntregados
                        m("[ValorDeLosBienes]") = cifra(.valorDeLosBienes, cultura)
                    End With
                Case tipoDeDocumento.oposicionDeTranferencia
                    ' Only this case tolerates a missing window. A blank description falls back to
                    ' the plate and chassis, using the configured labels.
                    Dim descripcion As String = If(oVentana Is Nothing, Nothing, oVentana.descripcionDeOposicion)
                    If String.IsNullOrWhiteSpace(descripcion) Then descripcion = Config.curConf.PrestamoPlacaNombre & " " & If(oRow.Placa, "") & ", " & Config.curConf.PrestamoSerieNombre & " " & If(oRow.Chasis, "")
                    m("[DescripcionDelVehiculo]") = descripcion
            End Select
        End Sub

        ''' <summary>La demanda (simple o judicial) del préstamo corriente.</summary>
        Public Sub crearDemanda(tipo As tipoDeDocumento)
            ' A lawsuit has no contract, a zero document amount and no act, so it always uses the
            ' current loan.
            selectDoc(tipo, Nothing, 0D, TipoDeActo.Ninguno)
        End Sub

        ''' <summary>El cronograma de pagos del préstamo; ConImpuestos añade seguros e impuestos de cada cuota.</summary>
        Public Sub itinerarioDePagos(oRow As prestamosDS.spPrestamosRow, Optional tipo As tipoDeItinerario = 0)
            Try
                Dim m As Dictionary(Of String, String) = marcadoresDePrestamo(oRow)
                ' The default value 0 and every type other than ConImpuestos produce the short
                ' schedule.
                Dim detallado As Boolean = (tipo = tipoDeItinerario.ConImpuestos)
                Dim oCuotas As prestamosDS.spCuotasDataTable = spCuotasTA.spCuotasPrestamoID(oRow.PrestamoID)
                Dim oSeguros As segurosDS.spSegurosPagosDataTable = spSegurosPagosTA.spSegurosPagosPrestamoID(oRow.PrestamoID)
                Dim oImpuestos As cobrosDS.spImpuestosDataTable = spImpuestosTA.spImpuestosPrestamoID(oRow.PrestamoID)
                Dim lineas As New Text.StringBuilder
                Dim total As Decimal = 0

                lineas.AppendLine(If(detallado, "No.  Vence        Capital          Interés          Seguro           Impuesto         Total            Estado",
                                                "No.  Vence        Capital          Interés          Cuota            Estado"))
                ' Only the installments kept by cuotasVigentes are listed. Paid ones are included
                ' and marked as such.
                For Each oCuota As prestamosDS.spCuotasRow In cuotasVigentes(oCuotas)
                    Dim numero As Integer = oCuota.Numero
                    ' The installment amount is its Monto minus its Descuento.
                    Dim cuota As Decimal = oCuota.Monto - oCuota.Descuento
                    ' Columns use fixed widths through PadRight. A value longer than its width
                    ' pushes the following columns right instead of being cut.
                    Dim linea As String = numero.ToString.PadRight(5) & Config.curConf.shortFecha(oCuota.Fecha).PadRight(13) &
                                          moneda(oCuota.Principal, oRow.Moneda).PadRight(17) & moneda(oCuota.Interes, oRow.Moneda).PadRight(17)
                    If detallado Then
                        ' Insurance and tax charges are matched by installment number, and those
                        ' in the deactivated or deleted states are left out.
                        Dim seguro As Decimal = oSeguros.Where(Function(s) s.Numero = numero AndAlso s.Estado <> cargoDesactivado AndAlso s.Estado <> cargoEliminado).Sum(Function(s) s.Monto)
                        Dim impuesto As Decimal = oImpuestos.Where(Function(i) i.Numero = numero AndAlso i.Estado <> cargoDesactivado AndAlso i.Estado <> cargoEliminado).Sum(Function(i) i.Monto)
                        ' Example: an installment of 500 with 20 of insurance and 10 of tax shows
                        ' a total of 530.
                        cuota += seguro + impuesto
                        linea &= moneda(seguro, oRow.Moneda).PadRight(17) & moneda(impuesto, oRow.Moneda).PadRight(17)
                    End If
                    ' The total adds every listed installment, paid or pending.
                    total += cuota
                    ' Only the settled state shows as paid. Every other state shows as pending.
                    lineas.AppendLine(linea & moneda(cuota, oRow.Moneda).PadRight(17) & If(oCuota.Estado = estadoSaldado, "Pagada", "Pendiente"))
                Next
                ' The whole table goes into a single marker, so the template decides where it
                ' appears.
                m("[Cuotas]") = lineas.ToString
                m("[TotalDeCuotas]") = moneda(total, oRow.Moneda)
                m("[Titulo]") = If(detallado, "Cronograma de Pagos Detallado", "Cronograma de Pagos")

                Dim imprimir As Boolean = imprimirDocumentos()
                Dim ruta As String = crearDocumento("Prestamos\Cronograma de Pagos.txt", carpetaDeDocumentos("Prestamos", oRow.PrestamoID),
                                                    m("[Titulo]") & " " & oRow.PrestamoID & " " & Format(currentTime, "yyyy-MM-dd HHmmss"), m, imprimir)
                avisarDocumento(m("[Titulo]"), ruta, imprimir)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>El historial del préstamo: cada cargo con lo abonado, y cada abono con su recibo.</summary>
        Public Sub detallesDePrestamo(prestamoID As String)
            Try
                Dim oRow As prestamosDS.spPrestamosRow = spPrestamosTA.spPrestamoID(prestamoID).FindByPrestamoID(prestamoID)
                If oRow Is Nothing Then Throw New Exception("No se encuentra el préstamo " & prestamoID & ".")
                Dim m As Dictionary(Of String, String) = marcadoresDePrestamo(oRow)
                ' Rows come from the list-view query with TipoDeCobro.Cuota as its argument. Each
                ' row carries its own charge type, which nombreDeCobro names.
                Dim oCargos As prestamosDS.spPagosViewDataTable = spCuotasListViewTA.spCuotasPrestamoIDListView(prestamoID, TipoDeCobro.Cuota)
                Dim oAbonos As cobrosDS.spAbonosDataTable = spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoID)
                Dim cargos As New Text.StringBuilder
                Dim pagos As New Text.StringBuilder

                cargos.AppendLine("Cargo        No.  Fecha        Monto            Abonado          Estado")
                For Each oCargo As prestamosDS.spPagosViewRow In oCargos
                    ' Matched to abonos the same way as in calcularSaldoDelDocumento.
                    Dim abonado As Decimal = oAbonos.Where(Function(a) a.CuotaID = oCargo.PagoID).Sum(Function(a) a.Abono)
                    ' The amount column is net of the discount, so Monto 1000 with Descuento 100
                    ' shows 900.
                    cargos.AppendLine(nombreDeCobro(oCargo.TipoDeCuota).PadRight(13) & oCargo.Numero.ToString.PadRight(5) &
                                      Config.curConf.shortFecha(oCargo.Fecha).PadRight(13) & moneda(oCargo.Monto - oCargo.Descuento, oRow.Moneda).PadRight(17) &
                                      moneda(abonado, oRow.Moneda).PadRight(17) & If(oCargo.Estado = estadoSaldado, "Saldado", "Pendiente"))
                Next
                pagos.AppendLine("Fecha        Recibo           Abono            Cobrado por")
                ' Every vigente abono of the loan is listed, whichever charge it paid.
                For Each oAbono As cobrosDS.spAbonosRow In oAbonos
                    pagos.AppendLine(Config.curConf.shortFecha(oAbono.FechaTransaccion).PadRight(13) & oAbono.Recibo.PadRight(17) &
                                     moneda(oAbono.Abono, oRow.Moneda).PadRight(17) & nombreDeEmpleado(oAbono.EmpleadoID))
                Next
                m("[Cargos]") = cargos.ToString
                m("[Pagos]") = pagos.ToString

                ' The history is never printed. It is only saved and reported.
                Dim ruta As String = crearDocumento("Prestamos\Historial de Préstamo.txt", carpetaDeDocumentos("Prestamos", prestamoID),
                                                    "Historial de Préstamo " & prestamoID & " " & Format(currentTime, "yyyy-MM-dd HHmmss"), m, False)
                avisarDocumento("Historial de Préstamo", ruta, False)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>El resumen de los préstamos de la tabla: una línea por préstamo y los totales.</summary>
        Public Sub resumenDePrestamo(oPrestamos As prestamosDS.spPrestamosDataTable)
            Try
                ' A Nothing or empty table stops here with a message, so the first row read below
                ' always exists.
                If oPrestamos Is Nothing OrElse oPrestamos.Count = 0 Then
                    debugg.handleMessage("Debe seleccionar por lo menos un préstamo.")
                    Exit Sub
                End If
                Dim m As New Dictionary(Of String, String)
                Dim lineas As New Text.StringBuilder
                ' Local Decimal variables start at zero.
                Dim totalPrestado, totalBalance, totalAtrasado As Decimal
                m("[Empresa]") = CStr(downloadParametro(Parametros.NombreDeEmpresa, ""))
                m("[Fecha]") = Config.curConf.readDate(currentDate)

                ' The client column is headed by the configured consumer label, padded to the
                ' width of the name column.
                lineas.AppendLine("Préstamo        " & Config.curConf.curConsumidor.PadRight(32) & "Prestado         Balance          Atrasado         Cuotas atr.")
                For Each oRow As prestamosDS.spPrestamosRow In oPrestamos
                    ' The balance is computed once per loan, each time with its own queries.
                    Dim oSaldo As saldoDePrestamo = calcularSaldoDelDocumento(oRow.PrestamoID)
                    totalPrestado += oRow.MontoAprobado
                    totalBalance += oSaldo.balance
                    totalAtrasado += oSaldo.montoAtrasado
                    lineas.AppendLine(oRow.PrestamoID.PadRight(16) & spClientesTA.spClienteRetrieveNombre(oRow.ClienteID).PadRight(32) &
                                      moneda(oRow.MontoAprobado, oRow.Moneda).PadRight(17) & moneda(oSaldo.balance, oRow.Moneda).PadRight(17) &
                                      moneda(oSaldo.montoAtrasado, oRow.Moneda).PadRight(17) & oSaldo.cuotasAtrasadas)
                Next
                m("[Prestamos]") = lineas.ToString
                m("[CantidadDePrestamos]") = CStr(oPrestamos.Count)
                ' The totals are added as plain numbers across the rows and formatted with the
                ' first loan's currency culture.
                m("[TotalPrestado]") = moneda(totalPrestado, oPrestamos(0).Moneda)
                m("[TotalBalance]") = moneda(totalBalance, oPrestamos(0).Moneda)
                m("[TotalAtrasado]") = moneda(totalAtrasado, oPrestamos(0).Moneda)

                ' Summaries go to the shared Resumenes folder rather than to the folder of one
                ' loan.
                Dim ruta As String = crearDocumento("Prestamos\Resumen de Préstamos.txt", carpetaDeDocumentos("Resumenes"),
                                                    "Resumen de Préstamos " & Format(currentTime, "yyyy-MM-dd HHmmss"), m, False)
                avisarDocumento("Resumen de Préstamos", ruta, False)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>La carta de saldo y paz del préstamo; sólo se da cuando no queda nada por pagar.</summary>
        Public Sub CertificacionDeSaldo(oRow As prestamosDS.spPrestamosRow, PTent As GarveLin.frmPresTent)
            Try
                Dim oSaldo As saldoDePrestamo = calcularSaldoDelDocumento(oRow.PrestamoID)
                ' Any positive balance blocks the letter. A zero or negative balance lets it
                ' through.
                If oSaldo.balance > 0 Then
                    debugg.handleMessage("El préstamo " & oRow.PrestamoID & " tiene un balance pendiente de " & moneda(oSaldo.balance, oRow.Moneda) &
                                         ". La carta de saldo sólo se emite para préstamos saldados.")
                    Exit Sub
                End If
                Dim m As Dictionary(Of String, String) = marcadoresDePrestamo(oRow)
                ' A settled date left at Date.MinValue is replaced by today's date in the letter.
                m("[FechaSaldado]") = If(oRow.FechaSaldado = Date.MinValue, fechaLarga(currentDate, oRow.Moneda), fechaLarga(oRow.FechaSaldado, oRow.Moneda))
                Dim imprimir As Boolean = imprimirDocumentos()
                Dim ruta As String = crearDocumento("Prestamos\Carta de Saldo.txt", carpetaDeDocumentos("Prestamos", oRow.PrestamoID),
                                                    "Carta de Saldo " & oRow.PrestamoID & " " & Format(currentTime, "yyyy-MM-dd HHmmss"), m, imprimir)
                avisarDocumento("Carta de Saldo y Paz", ruta, imprimir)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>La oferta de saldar el préstamo por montoOfrecido: el balance de hoy y el descuento que se le hace.</summary>
        Public Sub ofertaDeSaldo(oRow As prestamosDS.spPrestamosRow, montoOfrecido As Decimal)
            Try
                Dim m As Dictionary(Of String, String) = marcadoresDePrestamo(oRow)
                ' Only the balance is taken from the computed totals.
                Dim balance As Decimal = calcularSaldoDelDocumento(oRow.PrestamoID).balance
                m("[MontoDelDocumento]") = cifra(montoOfrecido, oRow.Moneda)
                ' Example: a balance of 1200 and an offer of 1000 give a discount of 200. An offer
                ' above the balance gives zero, never a negative discount.
                m("[Descuento]") = moneda(Math.Max(balance - montoOfrecido, 0D), oRow.Moneda)
                documentoDelPrestamo(oRow, "Oferta de Saldo", m)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>La certificación de los descuentos hechos a los cargos del préstamo, uno por línea, y su total.</summary>
        Public Sub certificacionDeDescuento(oRow As prestamosDS.spPrestamosRow)
            Try
                Dim m As Dictionary(Of String, String) = marcadoresDePrestamo(oRow)
                Dim lineas As New Text.StringBuilder
                Dim total As Decimal = 0
                lineas.AppendLine("Cargo        No.  Fecha        Monto            Descuento")
                ' Only charges that carry a discount are listed and added up.
                For Each oCargo As prestamosDS.spPagosViewRow In spCuotasListViewTA.spCuotasPrestamoIDListView(oRow.PrestamoID, TipoDeCobro.Cuota).Where(Function(c) c.Descuento > 0)
                    total += oCargo.Descuento
                    lineas.AppendLine(nombreDeCobro(oCargo.TipoDeCuota).PadRight(13) & oCargo.Numero.ToString.PadRight(5) &
                                      Config.curConf.shortFecha(oCargo.Fecha).PadRight(13) & moneda(oCargo.Monto, oRow.Moneda).PadRight(17) & moneda(oCargo.Descuento, oRow.Moneda))
                Next
                ' With no discounted charge, the method stops before any document or Word instance
                ' is created.
                If total = 0 Then
                    debugg.handleMessage("El préstamo " & oRow.PrestamoID & " no tiene descuentos que certificar.")
                    Exit Sub
                End If
                m("[Descuentos]") = lineas.ToString
                ' The total goes through cifra, so it is spelled when the configuration asks for
                ' spelled figures.
                m("[TotalDescuentos]") = cifra(total, oRow.Moneda)
                documentoDelPrestamo(oRow, "Certificación de Descuento", m)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ' El documento titulo del préstamo, de su modelo Prestamos\<titulo>.txt, en la carpeta del préstamo.
        Private Sub documentoDelPrestamo(oRow As prestamosDS.spPrestamosRow, titulo As String, m As Dictionary(Of String, String))
            ' The title is used as the marker, the template name and the file name prefix, so a
            ' template named Prestamos\<titulo>.txt must exist for each title passed in.
            m("[Titulo]") = titulo
            Dim imprimir As Boolean = imprimirDocumentos()
            Dim ruta As String = crearDocumento("Prestamos\" & titulo & ".txt", carpetaDeDocumentos("Prestamos", oRow.PrestamoID),
                                                titulo & " " & oRow.PrestamoID & " " & Format(currentTime, "yyyy-MM-dd HHmmss"), m, imprimir)
            avisarDocumento(titulo, ruta, imprimir)
        End Sub
#End Region

#Region "Documentos de cuentas"
        ''' <summary>
        ''' Account counterpart of marcadoresDePrestamo. The dates use readDate instead of the
        ''' currency culture, and the holder's markers use the prefix Titular.
        ''' </summary>
        Private Function marcadoresDeCuenta(oCuenta As CuentasDS.spCuentasRow) As Dictionary(Of String, String)
            Dim m As New Dictionary(Of String, String)
            m("[Empresa]") = CStr(downloadParametro(Parametros.NombreDeEmpresa, ""))
            m("[Fecha]") = Config.curConf.readDate(currentDate)
            m("[CuentaID]") = oCuenta.CuentaID
            m("[TipoDeCuenta]") = [Enum].GetName(GetType(TipoDeCuenta), oCuenta.TipoDeCuenta)
            m("[FechaDeApertura]") = Config.curConf.readDate(oCuenta.FechaCreada)
            ' The rate is multiplied by 100 before formatting, so a stored 0.05 is formatted as 5
            ' and followed by a percent sign.
            m("[Tasa]") = Config.curConf.smoothDecimals(oCuenta.Tasa * 100) & "%"
            m("[Estado]") = [Enum].GetName(GetType(estadoDeCuenta), oCuenta.Estado)
            marcadoresDePersona(m, "Titular", oCuenta.TituladoID)
            Return m
        End Function

        ''' <summary>La certificación de la cuenta: titular, tipo, apertura y balance a hoy.</summary>
        Public Sub certificacionDeCuenta(cuentaID As String, empleadoID As Integer)
            Try
                Dim oCuenta As CuentasDS.spCuentasRow = spCuentasTA.spCuentaID(cuentaID).FindByCuentaID(cuentaID)
                If oCuenta Is Nothing Then Throw New Exception("No se encuentra la cuenta " & cuentaID & ".")
                Dim m As Dictionary(Of String, String) = marcadoresDeCuenta(oCuenta)
                ' The balance comes from the database query for items in the Current state, not
                ' from summing the rows here.
                Dim balance As Decimal = spTransaccionesTA.spCuentaIDBalance(cuentaID, estadoDeItem.Current)
                m("[Balance]") = moneda(balance, oCuenta.MonedaCulture)
                m("[BalanceLetras]") = cifra(balance, oCuenta.MonedaCulture)
                m("[Empleado]") = nombreDeEmpleado(empleadoID)
                Dim imprimir As Boolean = imprimirDocumentos()
                Dim ruta As String = crearDocumento("Cuentas\Certificación de Cuenta.txt", carpetaDeDocumentos("Cuentas", cuentaID),
                                                    "Certificación de Cuenta " & cuentaID & " " & Format(currentTime, "yyyy-MM-dd HHmmss"), m, imprimir)
                avisarDocumento("Certificación de Cuenta", ruta, imprimir)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>El estado de la cuenta entre dos fechas: balance inicial, movimientos y balance final; por correo al titular si se pide.</summary>
        Public Sub estadoDeCuentas(desde As Date, hasta As Date, cuentaID As String, empleadoID As Integer, porEmail As Boolean)
            Try
                Dim oCuenta As CuentasDS.spCuentasRow = spCuentasTA.spCuentaID(cuentaID).FindByCuentaID(cuentaID)
                If oCuenta Is Nothing Then Throw New Exception("No se encuentra la cuenta " & cuentaID & ".")
                Dim m As Dictionary(Of String, String) = marcadoresDeCuenta(oCuenta)
                ' Integer.MaxValue as the row count fetches every current transaction. They are
                ' sorted by Numero so the running balance follows transaction order.
                Dim oMovimientos = spTransaccionesTA.spTopXTransaccionesCuentaID(Integer.MaxValue, cuentaID, estadoDeItem.Current).
                                   Rows.Cast(Of CuentasDS.spTransaccionesRow).OrderBy(Function(t) t.Numero).ToList
                ' The range runs from midnight of desde up to, but not including, midnight after
                ' hasta. For desde 1 March 14:00 and hasta 31 March, it is [1 March 00:00, 1 April
                ' 00:00), so all of 31 March is included.
                Dim inicio As Date = desde.Date
                Dim fin As Date = hasta.Date.AddDays(1)
                ' The opening balance is deposits minus withdrawals dated before the range. With
                ' no earlier movements it is zero.
                Dim saldo As Decimal = oMovimientos.Where(Function(t) t.FechaIniciada < inicio).Sum(Function(t) If(t.EsRetiro, -t.Monto, t.Monto))
                Dim lineas As New Text.StringBuilder
                m("[Desde]") = Config.curConf.shortFecha(inicio)
                m("[Hasta]") = Config.curConf.shortFecha(hasta)
                m("[BalanceInicial]") = moneda(saldo, oCuenta.MonedaCulture)
                lineas.AppendLine("No.    Fecha        Depósito         Retiro           Balance")
                For Each oTrans As CuentasDS.spTransaccionesRow In oMovimientos.Where(Function(t) t.FechaIniciada >= inicio AndAlso t.FechaIniciada < fin)
                    ' Running balance. Example: an opening 100, then a deposit of 50 and a
                    ' withdrawal of 30, shows 150 and then 120.
                    saldo += If(oTrans.EsRetiro, -oTrans.Monto, oTrans.Monto)
                    lineas.AppendLine(oTrans.Numero.ToString.PadRight(7) & Config.curConf.shortFecha(oTrans.FechaIniciada).PadRight(13) &
                                      If(oTrans.EsRetiro, "", moneda(oTrans.Monto, oCuenta.MonedaCulture)).PadRight(17) &
                                      If(oTrans.EsRetiro, moneda(oTrans.Monto, oCuenta.MonedaCulture), "").PadRight(17) & moneda(saldo, oCuenta.MonedaCulture))
                Next
                m("[Movimientos]") = lineas.ToString
                m("[BalanceFinal]") = moneda(saldo, oCuenta.MonedaCulture)
                m("[Empleado]") = nombreDeEmpleado(empleadoID)

                ' The file name holds the date range and no time. Generating the same range again
                ' overwrites the earlier file, because crearDocumento always regenerates it.
                Dim ruta As String = crearDocumento("Cuentas\Estado de Cuenta.txt", carpetaDeDocumentos("Cuentas", cuentaID),
                                                    "Estado de Cuenta " & cuentaID & " " & Format(inicio, "yyyy-MM-dd") & " a " & Format(hasta, "yyyy-MM-dd"), m, False)
                ' The statement is never printed. It is either mailed to the holder or only
                ' reported.
                If porEmail Then
                    Dim correo As String = correoDeCliente(oCuenta.TituladoID)
                    If correo = "" Then
                        debugg.handleMessage("El titular de la cuenta " & cuentaID & " no tiene correo electrónico registrado. El estado de cuenta quedó en " & ruta & ".")
                    Else
                        enviarCorreo(correo, "Estado de Cuenta " & cuentaID & " - " & m("[Empresa]"),
                                     "<p>Adjuntamos el estado de su cuenta " & cuentaID & " del " & m("[Desde]") & " al " & m("[Hasta]") & ".</p>", ruta)
                        debugg.handleMessage("El estado de cuenta se envió a " & correo & ".")
                    End If
                Else
                    avisarDocumento("Estado de Cuenta", ruta, False)
                End If
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub
#End Region

#Region "Correo"
        ''' <summary>Manda un correo (HTML) al empleado, al servidor SMTP de la configuración.</summary>
        Public Sub emailEmpleado(empleadoID As Integer, cuerpo As String, asunto As String)
            Try
                Dim oEmpleado As RecursosHDS.spEmpleadosRow = retrieveEmpleadoRow(empleadoID)
                ' A missing employee or a blank address ends with a message instead of an
                ' exception.
                If oEmpleado Is Nothing OrElse String.IsNullOrWhiteSpace(oEmpleado.Correo) Then
                    debugg.handleMessage("El empleado " & empleadoID & " no tiene correo electrónico: el aviso """ & asunto & """ no se envió.", "Correo", Config.curConf.displayMessages, True)
                    Exit Sub
                End If
                enviarCorreo(oEmpleado.Correo, asunto, cuerpo, Nothing)
            Catch ex As Exception
                ' Here failures are shown only when displayMessages is on, unlike the document
                ' methods, which always show them.
                debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            End Try
        End Sub

        Private Sub enviarCorreo(destino As String, asunto As String, cuerpo As String, adjunto As String)
            ' The sender, server and port all come from the configuration. Send runs
            ' synchronously, and its failures propagate to the caller's Try.
            Using oCorreo As New Net.Mail.MailMessage(Config.curConf.remitenteSMTP, destino, asunto, cuerpo)
                oCorreo.IsBodyHtml = True
                ' The attachment is added only when a path is given. Disposing the message at the
                ' end of the Using block also disposes the attachment.
                If Not String.IsNullOrEmpty(adjunto) Then oCorreo.Attachments.Add(New Net.Mail.Attachment(adjunto))
                Using oSmtp As New Net.Mail.SmtpClient(Config.curConf.servidorSMTP, Config.curConf.puertoSMTP)
                    oSmtp.Send(oCorreo)
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Manda por correo al cliente un documento ya escrito de sus préstamos (estado, perfil).
        ''' Un documento de préstamos de varios clientes no se manda a ninguno: queda en su carpeta.
        ''' </summary>
        Public Sub enviarDocumentoPorCorreo(oPrestamos As IEnumerable(Of prestamosDS.spPrestamosRow), titulo As String, ruta As String)
            Try
                ' Distinct client IDs decide the recipient. Zero loans also fail the test below,
                ' so nothing is sent.
                Dim clientes() As Integer = oPrestamos.Select(Function(p) p.ClienteID).Distinct().ToArray()
                If clientes.Length <> 1 Then
                    debugg.handleMessage("""" & titulo & """ tiene préstamos de " & clientes.Length & " clientes y no se envía por correo a ninguno. Quedó en " & ruta & ".")
                    Exit Sub
                End If
                ' The first client ID is safe to read here, because exactly one distinct client
                ' remains.
                Dim correo As String = correoDeCliente(clientes(0))
                If correo = "" Then
                    debugg.handleMessage("El cliente " & spClientesTA.spClienteRetrieveNombre(clientes(0)) & " no tiene correo electrónico registrado. """ & titulo & """ quedó en " & ruta & ".")
                    Exit Sub
                End If
                enviarCorreo(correo, titulo & " - " & CStr(downloadParametro(Parametros.NombreDeEmpresa, "")),
                             "<p>Adjuntamos """ & titulo & """ de sus préstamos al " & Config.curConf.shortFecha(currentDate) & ".</p>", ruta)
                debugg.handleMessage("""" & titulo & """ se envió a " & correo & ".")
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Function correoDeCliente(clienteID As Integer) As String
            ' Only active addresses (Estado 1) that are not blank are considered. The one with the
            ' lowest Tipo wins, and none gives an empty string.
            Dim oCorreo As ContactsDS.spEmailRow = spEmailTA.spEmailEntidadID(clienteID, Entidades.Clientes).Rows.Cast(Of ContactsDS.spEmailRow).
                                                   Where(Function(c) c.Estado = 1 AndAlso Not String.IsNullOrWhiteSpace(c.Email)).
                                                   OrderBy(Function(c) c.Tipo).FirstOrDefault
            Return If(oCorreo Is Nothing, "", oCorreo.Email)
        End Function
#End Region

#Region "WhatsApp"
        ''' <summary>El teléfono del cliente para WhatsApp: el celular vigente, o si no, el primero vigente.</summary>
        Public Function retrieveWhatsAPPphoneNumber(clienteID As Integer) As String
            ' Only active numbers that keep at least one digit after toDigits are considered.
            ' Mobile numbers sort first, and otherwise table order decides.
            Dim oTelefono As ContactsDS.spTelefoniaRow = spTelefoniaTA.spTelefoniaEntidadID(clienteID, Entidades.Clientes).Rows.Cast(Of ContactsDS.spTelefoniaRow).
                                                         Where(Function(t) t.Estado = 1 AndAlso Config.curConf.toDigits(t.Numero) <> "").
                                                         OrderBy(Function(t) If(t.Tipo = EstadoTelefonico.celular, 0, 1)).FirstOrDefault
            ' Returns the digits only, as toDigits produces them. With no usable phone it returns
            ' an empty string.
            Return If(oTelefono Is Nothing, "", Config.curConf.toDigits(oTelefono.Numero))
        End Function

        ''' <summary>Manda un archivo (recibo, estado) por WhatsApp; con confirmarEnvio pregunta antes.</summary>
        Public Sub enviarImageEnWhatsApp(telefono As String, ruta As String, Optional confirmarEnvio As Boolean = False)
            Try
                ' A blank number stops the call before the confirmation question.
                If String.IsNullOrWhiteSpace(telefono) Then
                    debugg.handleMessage("El cliente no tiene un teléfono registrado para WhatsApp.")
                    Exit Sub
                End If
                ' The question is asked only when confirmarEnvio is set. Answering No ends the
                ' call without sending.
                If confirmarEnvio AndAlso MsgBox("¿Enviar " & IO.Path.GetFileName(ruta) & " al " & telefono & "?", MsgBoxStyle.YesNo, "WhatsApp") = MsgBoxResult.No Then Exit Sub
                ' The file goes to the outbox with the channel name, the number, an empty text and
                ' the path. Its returned text is shown to the user as it is.
                Dim salida As String = DocPortes.BuzonDeSalida.enviar("WhatsApp", telefono, "", ruta)
                debugg.handleMessage("WhatsApp a " & telefono & ": " & salida, "WhatsApp", False, True)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Each of these four wrappers passes a fixed text whose bracketed markers
        ''' mensajePorWhatsApp replaces. Only the six markers handled there are filled.
        ''' </summary>
        Public Sub mensajeDeNotificacionPorWhatsApp(oSaldos As loanBase.Saldos, PTent As GarveLin.frmPresTent)
            mensajePorWhatsApp(oSaldos, PTent, "Le recordamos que su próxima cuota de [MontoProximaCuota] del préstamo [PrestamoID] vence el [ProximoVencimiento]. Su balance es [Balance].")
        End Sub

        Public Sub mensajeDeCobrosAtrasadosPorWhatsApp(oSaldos As loanBase.Saldos, PTent As GarveLin.frmPresTent)
            mensajePorWhatsApp(oSaldos, PTent, "Su préstamo [PrestamoID] tiene [CuotasAtrasadas] cuota(s) atrasada(s) por un total de [TotalAtrasado]. Le esperamos para ponerse al día.")
        End Sub

        Public Sub mensajeDeAdvertenciaLegalPorWhatsApp(oSaldos As loanBase.Saldos, PTent As GarveLin.frmPresTent)
            mensajePorWhatsApp(oSaldos, PTent, "ADVERTENCIA: su préstamo [PrestamoID] tiene [CuotasAtrasadas] cuota(s) vencida(s) por [TotalAtrasado]. De no saldar este monto, el caso pasará a nuestro departamento legal.")
        End Sub

        Public Sub mensajeDeNotificacionLegalPorWhatsApp(oSaldos As loanBase.Saldos, PTent As GarveLin.frmPresTent)
            mensajePorWhatsApp(oSaldos, PTent, "NOTIFICACIÓN LEGAL: su préstamo [PrestamoID] ha sido puesto en manos de nuestros abogados por una deuda vencida de [TotalAtrasado] (balance total [Balance]). Comuníquese con nosotros a la mayor brevedad.")
        End Sub

        ' El mensaje al cliente del préstamo de los saldos, con los montos de los saldos.
        Private Sub mensajePorWhatsApp(oSaldos As loanBase.Saldos, PTent As GarveLin.frmPresTent, plantilla As String)
            Try
                ' The loan row comes from the Saldos object and is used as is, without a new
                ' query.
                Dim oRow As prestamosDS.spPrestamosRow = oSaldos.curPrestamoRow
                ' Only the next due date and its amount come from this computation. The overdue
                ' figures and the balance come from oSaldos.
                Dim oSaldo As saldoDePrestamo = calcularSaldoDelDocumento(oRow.PrestamoID)
                Dim telefono As String = retrieveWhatsAPPphoneNumber(oRow.ClienteID)
                ' Without a usable number, the call ends before building the message.
                If telefono = "" Then
                    debugg.handleMessage("El cliente del préstamo " & oRow.PrestamoID & " no tiene un teléfono registrado para WhatsApp.")
                    Exit Sub
                End If
                ' The company name from the window takes precedence when it is set. Otherwise the
                ' stored parameter is used.
                Dim empresa As String = If(PTent IsNot Nothing AndAlso Not String.IsNullOrEmpty(PTent.nombreEmpresa), PTent.nombreEmpresa, CStr(downloadParametro(Parametros.NombreDeEmpresa, "")))
                ' Replace on a marker absent from the template has no effect. With no future
                ' installment, the due date becomes a dash.
                Dim mensaje As String = "Saludos " & spClientesTA.spClienteRetrieveNombre(oRow.ClienteID) & ", de " & empresa & ". " &
                    plantilla.Replace("[PrestamoID]", oRow.PrestamoID).
                              Replace("[CuotasAtrasadas]", CStr(oSaldos.cuotasAtrasadas)).
                              Replace("[TotalAtrasado]", moneda(oSaldos.totalAtrasado, oRow.Moneda)).
                              Replace("[Balance]", moneda(oSaldos.curBalance, oRow.Moneda)).
                              Replace("[MontoProximaCuota]", moneda(oSaldo.montoProximaCuota, oRow.Moneda)).
                              Replace("[ProximoVencimiento]", If(oSaldo.proximoVencimiento = Date.MinValue, "-", Config.curConf.shortFecha(oSaldo.proximoVencimiento)))
                Dim salida As String = DocPortes.BuzonDeSalida.enviar("WhatsApp", telefono, mensaje)
                debugg.handleMessage("WhatsApp a " & telefono & ": " & salida, "WhatsApp", False, True)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub
#End Region

#Region "Copias digitales"
        ' La carpeta de las copias: <datos>\Copias Digitales\<carpeta del llamador>\<tipo de copia>.
        Private Function carpetaDeCopias(carpeta As String, tipo As DigitalFilesTypes) As String
            Dim partes As New List(Of String) From {"Copias Digitales"}
            ' The caller's folder is split on both slash kinds, trimmed, and stripped of empty
            ' parts. For example, "cliente\123" becomes Copias Digitales, cliente, 123, followed
            ' by the name of the copy type.
            partes.AddRange(carpeta.Split({"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(p) p.Trim).Where(Function(p) p <> ""))
            partes.Add([Enum].GetName(GetType(DigitalFilesTypes), tipo))
            Return IOBase.carpetaDeDatos(partes.ToArray)
        End Function

        ' Las copias guardadas de ese documento (su nombre empieza por el ID).
        Private Function copiasDe(id As Object, carpeta As String, tipo As DigitalFilesTypes) As String()
            Dim ruta As String = carpetaDeCopias(carpeta, tipo)
            ' The trailing space stops ID 12 from matching files whose names start with "123 ".
            Dim prefijo As String = IOBase.nombreDeArchivo(CStr(id)) & " "
            ' Copies are sorted by file name. Copies of the same ID therefore follow their
            ' yyyyMMddHHmmss stamps, so later copies sort after earlier ones.
            Return IO.Directory.GetFiles(ruta).Where(Function(f) IO.Path.GetFileName(f).StartsWith(prefijo)).OrderBy(Function(f) f).ToArray
        End Function

        ''' <summary>Abre las copias digitales guardadas de ese documento; dice dónde están si no se pueden abrir.</summary>
        Public Sub descargarDigitalCopia(id As Object, carpeta As String, tipo As DigitalFilesTypes)
            Try
                ' A missing copy list ends with a message naming the ID and the copy type.
                Dim copias() As String = copiasDe(id, carpeta, tipo)
                If copias.Length = 0 Then
                    debugg.handleMessage("No hay copias digitales guardadas de " & CStr(id) & " (" & Config.curConf.toPhrase([Enum].GetName(GetType(DigitalFilesTypes), tipo)) & ").")
                    Exit Sub
                End If
                For Each copia As String In copias
                    Try
                        ' Each copy is opened with the program associated with its file type.
                        Process.Start(copia)
                    Catch ex As Exception
                        ' A copy that cannot be opened only reports its path, and the loop goes on
                        ' with the next one.
                        debugg.handleMessage("La copia está en " & copia & ".")
                    End Try
                Next
                ' filePath ends at the last copy in sorted order.
                filePath = copias(copias.Length - 1)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>Como la de tres argumentos; entidad dice de quién es la copia y copiaID (si no es Long.MinValue) elige una sola copia por su número.</summary>
        Public Sub descargarDigitalCopia(id As Object, carpeta As String, entidad As Entidades, tipo As DigitalFilesTypes, Optional copiaID As Long = Long.MinValue)
            ' Long.MinValue means no single copy was chosen, so every copy of the document is
            ' opened.
            If copiaID = Long.MinValue Then
                descargarDigitalCopia(id, carpeta, tipo)
            Else
                ' The copy number is appended after a space, which narrows the name prefix to
                ' "<id> <copiaID> ".
                descargarDigitalCopia(CStr(id) & " " & CStr(copiaID), carpeta, tipo)
            End If
        End Sub

        ''' <summary>Guarda en las copias digitales del cliente los archivos que el usuario elige.</summary>
        Public Sub cargarDigitalCopia(id As Object, tipo As DigitalFilesTypes, entidad As Entidades, empleadoID As Integer)
            Try
                Dim carpeta As String = CStr(id)
                ' Client copies are filed under the client's name. Other entities are filed under
                ' their ID.
                If entidad = Entidades.Clientes Then carpeta = spClientesTA.spClienteRetrieveNombre(CInt(id))
                guardarArchivosElegidos(id, carpeta, tipo, empleadoID)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Guarda las copias (contratos, documentos) del préstamo que el usuario elige, en la carpeta
        ''' del cliente y el préstamo: Copias Digitales\cliente\préstamo[\subcarpeta]\tipo.
        ''' </summary>
        Public Sub cargarDigitalCopiaDePrestamo(oRow As prestamosDS.spPrestamosRow, subcarpeta As String, tipo As DigitalFilesTypes, empleadoID As Integer)
            Try
                ' Uses the same folder that descargarDigitalCopiaDePrestamo opens, so copies
                ' stored here are found there.
                guardarArchivosElegidos(oRow.PrestamoID, carpetaDePrestamo(oRow, subcarpeta), tipo, empleadoID)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>Abre las copias del préstamo que cargarDigitalCopiaDePrestamo guardó.</summary>
        Public Sub descargarDigitalCopiaDePrestamo(oRow As prestamosDS.spPrestamosRow, subcarpeta As String, tipo As DigitalFilesTypes)
            descargarDigitalCopia(oRow.PrestamoID, carpetaDePrestamo(oRow, subcarpeta), tipo)
        End Sub

        Private Function carpetaDePrestamo(oRow As prestamosDS.spPrestamosRow, subcarpeta As String) As String
            ' The folder is the client name, then the loan ID, then the subfolder when one is
            ' given. For example, cliente\123\Contratos.
            Return spClientesTA.spClienteRetrieveNombre(oRow.ClienteID) & "\" & oRow.PrestamoID & If(String.IsNullOrEmpty(subcarpeta), "", "\" & subcarpeta)
        End Function

        ''' <summary>Guarda la copia de un documento de la cuenta (póliza) en la carpeta del titular y la cuenta.</summary>
        Public Sub cargarDigitalCopiaDeDocumento(clienteID As Integer, tipo As DigitalFilesTypes, empleadoID As Integer, cuentaID As String)
            Try
                ' Account documents are filed under the holder's name and then the account ID.
                guardarArchivosElegidos(cuentaID, spClientesTA.spClienteRetrieveNombre(clienteID) & "\" & cuentaID, tipo, empleadoID)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub guardarArchivosElegidos(id As Object, carpeta As String, tipo As DigitalFilesTypes, empleadoID As Integer)
            Using oDialogo As New OpenFileDialog
                oDialogo.Title = "Copia digital de " & CStr(id)
                oDialogo.Multiselect = True
                ' Cancelling the dialog stores nothing and shows no message.
                If oDialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
                Dim destino As String = carpetaDeCopias(carpeta, tipo)
                ' One timestamp is shared by all files chosen at once, and the counter n keeps
                ' their names apart.
                Dim sello As String = Format(currentTime, "yyyyMMddHHmmss")
                Dim n As Integer = 0
                For Each origen As String In oDialogo.FileNames
                    n += 1
                    ' Example: ID 55, employee 7 and two chosen files give "55 <stamp>1 E7.pdf"
                    ' and "55 <stamp>2 E7.jpg". filePath ends at the last file copied.
                    filePath = IO.Path.Combine(destino, IOBase.nombreDeArchivo(CStr(id)) & " " & sello & n & " E" & empleadoID & IO.Path.GetExtension(origen))
                    ' Overwrite is allowed, so a name that is reused replaces the earlier copy.
                    IO.File.Copy(origen, filePath, True)
                Next
                debugg.handleMessage(n & " copia(s) guardada(s) en " & destino & ".")
            End Using
        End Sub

        ''' <summary>Guarda la copia del recibo (sus abonos) en las copias digitales del cliente; filePath queda en ella.</summary>
        Public Sub guardarDigitalCopia(recibo As String, carpeta As String, tipo As DigitalFilesTypes)
            Try
                ' Every receipt is loaded and searched in memory for this receipt ID. A missing
                ' receipt throws, and the catch below logs it.
                Dim oRecibo As cobrosDS.spRecibosRow = spRecibosTA.spRecibos().Rows.Cast(Of cobrosDS.spRecibosRow).FirstOrDefault(Function(r) r.ReciboID = recibo)
                If oRecibo Is Nothing Then Throw New Exception("No se encuentra el recibo " & recibo & ".")
                Dim oPrestamo As prestamosDS.spPrestamosRow = spPrestamosTA.spPrestamoID(oRecibo.PrestamoID).FindByPrestamoID(oRecibo.PrestamoID)
                ' Without the loan, the culture is Nothing, so the amounts use the culture from
                ' the configuration.
                Dim cultura As String = If(oPrestamo Is Nothing, Nothing, oPrestamo.Moneda)
                Dim texto As New Text.StringBuilder
                texto.AppendLine(CStr(downloadParametro(Parametros.NombreDeEmpresa, "")))
                texto.AppendLine("Recibo " & oRecibo.ReciboID & "   " & Config.curConf.shortFecha(oRecibo.Fecha))
                texto.AppendLine("Préstamo " & oRecibo.PrestamoID & If(oPrestamo Is Nothing, "", "   " & spClientesTA.spClienteRetrieveNombre(oPrestamo.ClienteID)))
                ' Only vigente abonos of the receipt's loan that carry this receipt number are
                ' listed.
                For Each oAbono As cobrosDS.spAbonosRow In spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, oRecibo.PrestamoID).Where(Function(a) a.Recibo = recibo)
                    ' The payment type is named with nombreDeCobro, so its fixed names also apply
                    ' to receipts.
                    texto.AppendLine("  " & nombreDeCobro(oAbono.TipoDeAbono).PadRight(20) & moneda(oAbono.Abono, cultura))
                Next
                texto.AppendLine("Total: " & moneda(oRecibo.Monto, cultura))
                texto.AppendLine("Cobrado por: " & nombreDeEmpleado(oRecibo.EmpleadoID))
                ' The text overload writes the file, and that is where filePath is set.
                guardarDigitalCopia(recibo, carpeta, tipo, texto.ToString)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>Guarda ese texto como copia digital del documento id (la que descargarDigitalCopia abre); filePath queda en ella.</summary>
        Public Sub guardarDigitalCopia(id As String, carpeta As String, tipo As DigitalFilesTypes, texto As String)
            ' The name is the cleaned ID, a space, and a timestamp, so copiasDe's prefix finds it.
            ' Saving twice within the same second overwrites the first file.
            filePath = IO.Path.Combine(carpetaDeCopias(carpeta, tipo), IOBase.nombreDeArchivo(id) & " " & Format(currentTime, "yyyyMMddHHmmss") & ".txt")
            ' UTF8Encoding(False) writes UTF-8 text without a byte-order mark.
            IO.File.WriteAllText(filePath, texto, New Text.UTF8Encoding(False))
        End Sub
#End Region

    End Class

    ''' <summary>Los informes de la empresa: aquí, dónde quedó el último estado de préstamo.</summary>
    Partial Public Class Reportes

        ''' <summary>La ruta del último estado de préstamo creado (lo que se manda por WhatsApp).</summary>
        Public rutaDocDeEstado As String

    End Class

End Namespace
