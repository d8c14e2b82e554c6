' Builds a certificate-of-deposit contract for the current account as a Word document. It loads
' the holder, the managing employee and their addresses through the adapters on oLoans, and asks
' the user through frmCurContacto whenever no current address is on file. It then opens a copy of
' the CertificadoFinanciero template and replaces its placeholder words one at a time through a
' single Word Find object. Formatted numbers and dates follow the account's currency culture,
' which is set on the thread for the duration and restored in Finally. The saved file is either
' printed and closed, or left open in a visible Word window. Shared state lives on oLoans (current
' rows, oWord, oDoc) and on PTent's status bar and text, and several steps read rows that earlier
' steps leave there.
Imports CoreDB
Imports coreTypes
Imports Response = coreTypes.Response
Imports Config
Imports Config.curConf
Imports CoreBase.frmCurContacto
Imports DocPortes
Imports CoreBase
Imports CoreBase.dataManagerCore
Imports ProBase
Imports Documentos
Imports PresTion.frmPreferences
Imports PresTion.coreTechPresTion
Imports coreTech
Imports CoreDB.ContactsDS
Imports Debug
Imports Respaldos
Imports Word = Microsoft.Office.Interop.Word


Partial Public Class DepositsControl
    Inherits UserControl


    ''' <summary>
    ''' This is the documentgeneration code.
    ''' </summary>
    Sub createContratoTitularCertificadoFinanciero()

        ' The numbered "Block" messages appear only when developingMachine is set. They mark how
        ' far the method got before a failure; they have no effect on the document.
        If developingMachine Then Debug.debugg.handleMessage("Entered createContratoTitular ...0", _
                                                      "createContratoTitular", _
                                                      developingMachine, developingMachine)

        ' These two flags drive cleanup. The Catch block and the cancel branches close the
        ' document and quit Word only when the matching flag shows that step actually happened.
        Dim fileCreated As Boolean = False
        Dim wordOpened As Boolean = False


        Dim templateDir As String = IOBase.templateDir & "\Actos"
        Dim intResponse As Integer
        Dim rowCount As Integer = 0
        Dim currCliente As frmCurContacto
        Dim currAddress As String = Nothing
        Dim currDIRow As spDireccionesRow = Nothing
        Dim currAddressCoT As String = Nothing
        Dim currDIRowCoT As spDireccionesRow = Nothing
        Dim currAddressGTLN As String = Nothing
        Dim currDIRowGTLN As spDireccionesRow = Nothing
        Dim tratamientoDelTitular As String = Nothing
        Dim tituloDelTitular As String = Nothing
        Dim cGenero As String = Nothing
        ' Captured before the Try so that Finally can always put the thread back to this culture,
        ' whichever exit path is taken.
        Dim prevCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture

        Try

            If developingMachine Then Debug.debugg.handleMessage("Declared Variables ...5", _
                                                          "createContratoTitular", _
                                                          developingMachine, developingMachine)
            ' PTent is the hosting form. Its status text and progress bar are the only feedback
            ' the user gets while Word runs hidden.
            PTent.statusText.Text = "Procesando parámetros para documentos de Contrato " & curCuentaRow.CuentaID & "..."
            ' When assemblies are set to install on first use and are not yet installed, they are
            ' installed and the method leaves through Finally. No document is produced on that
            ' call.
            If assembliesOnInstallation Then
                If Not assembliesInstalled Then
                    oLoans.installAssemblies()
                    Exit Try
                End If
            End If

            ' Paired with switchStatus(False) in Finally, which runs on every exit from the Try,
            ' including the early Exit Try paths.
            PTent.switchStatus(True)

            ' Loads the account holder into the shared oLoans.spClienteRow. If FindByClienteID
            ' finds no row, the field is Nothing and the first member access throws into the
            ' Catch.
            oLoans.spClienteRow = oLoans.spClientesTA.spClienteID(curCuentaRow.TituladoID).FindByClienteID(curCuentaRow.TituladoID)

            Dim errorStr As String = Nothing

            ' Everything after this point formats with the account's currency culture:
            ' FormatCurrency, the long and short dates, and the number round trip in the term
            ' calculation. The previous culture is put back on the current thread when this
            ' method returns. An unknown culture name throws here, and the Catch block handles it
            ' before Word is started.
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(curCuentaRow.MonedaCulture)


            If developingMachine Then Debug.debugg.handleMessage("Block ...15", _
                                                          "createContratoTitular", _
                                                          developingMachine, developingMachine)


            ' A detached row from the addresses table. Copying ItemArray into it gives a private
            ' snapshot of the chosen address that later lookups on oLoans cannot overwrite.
            currDIRow = oLoans.spDireccionesTable.NewspDireccionesRow()

            ' Counts the holder's residence addresses first. A count above zero takes the
            ' automatic lookup; zero makes the user pick an address.
            rowCount = oLoans.spDireccionesTA.spDireccionCountEntidadIDEstado(oLoans.spClienteRow.ClienteID, _
                                                                              Entidades.contacto, _
                                                                              estadoDeDireccion.residencia)

            If rowCount > 0 Then
                currAddress = oLoans.retrieveDireccion(curCuentaRow.TituladoID, _
                                                    Entidades.contacto,
                                                    estadoDeDireccion.residencia)

                ' Reads oLoans.spDireccionesRow immediately after retrieveDireccion, so it depends
                ' on that call leaving the matching row there. Moving other address lookups
                ' between the two lines would copy the wrong row.
                currDIRow.ItemArray = oLoans.spDireccionesRow.ItemArray

            Else
                ' The message names the holder and is also logged through handleMessage before the
                ' modal picker opens.
                PTent.statusText.Text = oLoans.spClienteRow.Nombres & " no tiene dirección " & _
                    "de residencia corriente registrada en el sistema.  " & _
                    "Debe elegir manualmente la dirección que desea utilizar para " & _
                    "el cliente en este contrato."

                Debug.debugg.handleMessage(PTent.statusText.Text)

                ' Opens the contact picker for this client ID. Owner is set so the dialog stays
                ' above PTent, and ShowDialog blocks until the user closes it.
                currCliente = New frmCurContacto(PTent,
                                                 oLoans.spClienteRow.ClienteID,
                                                 oLoans.spClienteRow.Nombres & _
                                                 " " & oLoans.spClienteRow.Apellidos,
                                                 Entidades.contacto)

                currCliente.Owner = PTent
                currCliente.ShowDialog()


                ' Cancelling here happens before Word is started, so there is nothing to close.
                ' Exit Try goes straight to Finally without running the Catch.
                If currCliente.operacionCancelada Then
                    PTent.statusText.Text = "La operación ha sido cancelada."
                    Exit Try
                End If

                ' Closing the picker without a selection is treated as an error. The exception
                ' lands in the Catch, which logs it and shows its message.
                If IsNothing(currCliente.selectedDIRow) Then

                    Throw New Exception("Una dirección para " & oLoans.spClienteRow.Nombres & _
                                        " no fue seleccionada.")
                End If

                currAddress = oLoans.retrieveDireccion(currCliente.selectedDIRow)

                currDIRow.ItemArray = currCliente.selectedDIRow.ItemArray
            End If

            If developingMachine Then Debug.debugg.handleMessage("Block ...20", _
                                                          "createContratoTitular", _
                                                          developingMachine, developingMachine)


            ' The progress bar is set to 5 here and then raised in steps of 5 (one step of 15). It
            ' reaches 85 just before the co-holder section.
            PTent.statusProgressBar.Value = 5

            ' Brings the main form to the front and repaints it between slow COM calls, so the
            ' status text and progress bar stay current.
            PTent.Activate()
            PTent.Refresh()

            ' Late-bound start of a new Word instance. wordOpened is set on the very next line, so
            ' any later failure quits this instance in the Catch.
            oLoans.oWord = CreateObject("Word.Application")
            wordOpened = True

            PTent.statusProgressBar.Value += 5

            PTent.Activate()
            PTent.Refresh()

            ' Maps the holder's gender to the form of address and the gender word used in the
            ' contract. Any value other than femenino or masculino, such as a company, gets "la
            ' entidad" and "No Aplica".
            If oLoans.spClienteRow.Genero = Generos.femenino Then
                tratamientoDelTitular = "la señora"
                tituloDelTitular = "La Titular"
                cGenero = "Femenino"
            ElseIf oLoans.spClienteRow.Genero = Generos.masculino Then
                tratamientoDelTitular = "el señor"
                tituloDelTitular = "El Titular"
                cGenero = "Masculino"
            Else
                tratamientoDelTitular = "la entidad"
                tituloDelTitular = "La Titular"
                cGenero = "No Aplica"

            End If

            If developingMachine Then Debug.debugg.handleMessage("Block ...25", _
                                                          "createContratoTitular", _
                                                          developingMachine, developingMachine)

            If developingMachine Then Debug.debugg.handleMessage("Block ...30", _
                                                          "createContratoTitular", _
                                                          developingMachine, developingMachine)

            Dim fileToOpen As Boolean = True


            Dim docTypeToOpen As templateFiles = -32768
            ' Contracts are written under rootDataDir\Contratos. The folder is created when
            ' missing, because the output path below points into it.
            Dim contratosFolder As String = oLoans.rootDataDir & "\Contratos"
            Dim outputFileName As String = Nothing
            Dim outputFilePath As String = Nothing

            If Not IO.Directory.Exists(contratosFolder) Then
                IO.Directory.CreateDirectory(contratosFolder)
            End If

            Dim templateFilePath As String = Nothing
            ' The file name combines account ID, holder names and today's date. Slashes in the
            ' formatted date become dashes because "/" is not allowed in Windows file names.
            outputFileName = "Contrato de Certificado Financiero " & curCuentaRow.CuentaID & " " &
                oLoans.spClienteRow.Nombres & " " & oLoans.spClienteRow.Apellidos & " " & Format(oLoans.currentDate, dateFormat).Replace("/", "-") & ".doc"
            templateFilePath = templateDir & "\CertificadoFinanciero.doc"
            docTypeToOpen = templateFiles.contratoCertificadoFinanciero

            outputFilePath = contratosFolder & "\" & outputFileName

            ' Copies the template to outputFilePath and opens it. Everything after this works on
            ' oLoans.oDoc. fileCreated is set only once this returns, so a failure inside it
            ' leaves oDoc untouched in the Catch.
            oLoans.openOfficeFile(outputFilePath, outputFileName, templateFilePath, docTypeToOpen, True)
            fileCreated = True

            PTent.statusProgressBar.Value += 15
            PTent.Activate()
            PTent.Refresh()

            ' Word stays hidden, with screen updates and live spelling off, while the many
            ' replacements run. The non-print branch at the end turns all three back on.
            oLoans.oWord.ScreenUpdating = False
            oLoans.oWord.Visible = False
            oLoans.oWord.Options.CheckSpellingAsYouType = False

            PTent.Activate()
            PTent.Refresh()

            Dim currDateLong As String = Nothing
            Dim dateCreatedAsText As Boolean = True

            ' Uses the account creation date as a long date in the account's culture.
            currDateLong = curCuentaRow.FechaCreada.ToLongDateString()

            Dim clientheString As String = _
                    oLoans.spClienteRow.Nombres & " " & oLoans.spClienteRow.Apellidos & ":"

            PTent.statusProgressBar.Value += 5

            Dim montoInicial As String = Nothing
            Dim monto As Decimal
            ' Fetches the account's first transaction. Its Monto is taken as the certificate
            ' amount; with no transactions, monto keeps its default of 0 and the contract shows a
            ' zero amount.
            oLoans.spTransaccionesTable = oLoans.spTransaccionesTA.spTopXTransaccionesCuentaID(1, curCuentaRow.CuentaID, 1)


            If oLoans.spTransaccionesTable.Count > 0 Then
                oLoans.spTransaccionRow = oLoans.spTransaccionesTable(0)
                monto = oLoans.spTransaccionRow.Monto
            End If


            ' FormatCurrency rounds to oConfig.decimalPlaces digits. For example, 1500.5 with 2
            ' places gives "$1,500.50" under en-US and "RD$1,500.50" under es-DO.
            montoInicial = FormatCurrency(monto, oConfig.decimalPlaces)

            ' Decimal.Round uses banker's rounding: with 2 places, 1500.505 becomes 1500.50 and
            ' 1500.515 becomes 1500.52. CStr then writes the value with the current culture's
            ' decimal separator before readNumber spells it.
            Dim montoLetras As String = spellNumber.readNumber(CStr(Decimal.Round(monto, _
                                                             oConfig.decimalPlaces)))

            ' The rate is stored as a fraction, so a Tasa of 0.085 is passed on as 8.5. The result
            ' combines the spelled rate, "por ciento" and the figure with a percent sign in
            ' parentheses.
            Dim tasaAnual As String = spellNumber.readNumber( _
                                    oConfig.smoothDecimals(curCuentaRow.Tasa * 100)) & " por ciento (" & _
                                    oConfig.smoothDecimals(curCuentaRow.Tasa * 100) & "%) "

            ' Only accounts in the es-DO culture get the currency words appended (the figure
            ' already shows the culture's RD$). All other cultures keep the generic forms above.
            If curCuentaRow.MonedaCulture = "es-DO" Then
                montoInicial = FormatCurrency(monto, oConfig.decimalPlaces)

                ' The currency words are added directly to readNumber's output, with nothing
                ' placed between them.
                montoLetras = spellNumber.readNumber( _
                        CStr(Decimal.Round(monto, _
                                                             oConfig.decimalPlaces))) & "pesos Dominicanos"

            End If

            Dim frecuenciaPagos As String = Nothing


            ' Twelve months is used when the account has no FechaPlazo. Otherwise the term is
            ' derived from the day count below.
            Dim periodoEnMeses As Integer = 12

            If Not curCuentaRow.IsFechaPlazoNull Then

                Dim plazoSpan As TimeSpan = curCuentaRow.FechaPlazo.Subtract(curCuentaRow.FechaCreada)

                ' Months are the day count divided by 30, rounded to a whole number with banker's
                ' rounding. 365 days gives 12.17, so 12; 45 days gives 1.5, so 2; 75 days gives
                ' 2.5, so 2; 15 days gives 0.5, so 0. CStr and Decimal.Parse both use the account
                ' culture, which keeps the round trip consistent.
                periodoEnMeses = Convert.ToInt32(Decimal.Round(Decimal.Parse(CStr(plazoSpan.Days / 30)), 0))
            End If

            ' Builds the term as spelled months followed by the figure in parentheses and the
            ' unit. A value below 2, including 0, takes the singular "mes".
            frecuenciaPagos = spellNumber.readNumber(periodoEnMeses) & "(" & oConfig.smoothDecimals(periodoEnMeses)
            If periodoEnMeses < 2 Then
                frecuenciaPagos = frecuenciaPagos & ") mes"
            Else
                frecuenciaPagos = frecuenciaPagos & ") meses"
            End If
            Dim dayString As String = Nothing
            Dim monthString As String = Nothing
            Dim yearString As String = Nothing

            ' The day, month and year of the creation date are each spelled out with the figure in
            ' parentheses. They fill the aLosDias, elMes and theYear tokens.
            dayString = spellNumber.readNumber(curCuentaRow.FechaCreada.Day) & "(" & oConfig.smoothDecimals(curCuentaRow.FechaCreada.Day) & ")"
            monthString = spellNumber.readNumber(curCuentaRow.FechaCreada.Month) & "(" & oConfig.smoothDecimals(curCuentaRow.FechaCreada.Month) & ")"
            yearString = spellNumber.readNumber(curCuentaRow.FechaCreada.Year) & "(" & oConfig.smoothDecimals(curCuentaRow.FechaCreada.Year) & ")"

            ' The maturity date adds the rounded month count, not the raw day span. AddMonths
            ' clamps to the month's last day, so the 31st plus one month into a 30-day month lands
            ' on the 30th.
            Dim fechaDeVencimiento As Date = curCuentaRow.FechaCreada.AddMonths(periodoEnMeses)

            PTent.statusProgressBar.Value += 5

            If developingMachine Then Debug.debugg.handleMessage("Block ...35", _
                                                          "createContratoTitular", _
                                                          developingMachine, developingMachine)


            ' Loads the employee who manages the account into oLoans.spEmpleadosRow. All rep* and
            ' elGerenteFirma replacements below read this row.
            oLoans.spEmpleadosRow = oLoans.spEmpleadosTA.spEmpleadoID(curCuentaRow.GestionadaPorEmpleadoID).FindByEmpleadoID(curCuentaRow.GestionadaPorEmpleadoID)
            Dim idClienteGestor As String = oLoans.spIDCardsTA.spIDCardPrimaria(curCuentaRow.GestionadaPorEmpleadoID, IDCards.cedula, 0)
            Dim genderIDString As String = Nothing

            If oLoans.spEmpleadosRow.Genero = Generos.femenino Then
                genderIDString = "la "
            ElseIf oLoans.spEmpleadosRow.Genero = Generos.masculino Then
                genderIDString = "el "
            Else
                genderIDString = "la "
            End If
            PTent.statusProgressBar.Value += 5

            Dim workDI As spDireccionesRow = Nothing

            PTent.Activate()
            PTent.Refresh()

            PTent.statusText.Text = "Procesando parámetros del Contrato " & curCuentaRow.CuentaID & "..."

            Dim countAusencias As Integer = 0

            'Loan Fields
            With oLoans.oWord.Selection.Find

                ' Every Execute inside this With block runs on the same Selection.Find object.
                ' Settings made on it persist from one call to the next unless an Execute passes
                ' its own value.
                PTent.statusProgressBar.Value += 5

                ' Clears formatting criteria left from earlier searches, so that matches depend
                ' only on the text of each token.
                .Replacement.ClearFormatting()
                .ClearFormatting()

                ' With case-sensitive, whole-word matching, each token must appear in the template
                ' exactly as spelled here. With wdFindContinue, each search wraps to the start of
                ' the document.
                .Wrap = Word.WdFindWrap.wdFindContinue
                .MatchWholeWord = True
                .Forward = True
                .MatchCase = True
                .MatchAllWordForms = True

                PTent.statusProgressBar.Value += 5

                'Current Employee Fields
                If developingMachine Then Debug.debugg.handleMessage("Block ...40", _
                                                              "createContratoTitular", _
                                                              developingMachine, developingMachine)


                ' Looks up a current work address for the employee's office. A count of zero sends
                ' the user to the picker, this time for the employee as a gerente entity.
                rowCount = oLoans.spDireccionesTA.spDireccionCountEntidadIDEstado(oLoans.spEmpleadosRow.OficinaID, _
                                                                                  Entidades.empresa, _
                                                                                  estadoDeDireccion.laboral)

                If rowCount > 0 Then
                    workDI = oLoans.retrieveDireccionRow(oLoans.spEmpleadosRow.OficinaID, _
                                        Entidades.empresa,
                                        estadoDeDireccion.laboral)

                Else
                    PTent.statusText.Text = oLoans.spEmpleadosRow.Nombres & " no tiene dirección " & _
                        "laboral corriente en el sistema.  " & _
                        "Debe elegir manualmente la dirección que desea utilizar para " & _
                        "el representante en este contrato."

                    Debug.debugg.handleMessage(PTent.statusText.Text)

                    currCliente = New frmCurContacto(PTent,
                                                     oLoans.spEmpleadosRow.EmpleadoID,
                                                     oLoans.spEmpleadosRow.Nombres & " " & _
                                                     oLoans.spEmpleadosRow.Apellidos,
                                                     Entidades.gerente)

                    currCliente.Owner = PTent
                    currCliente.ShowDialog()

                    ' The document and Word are already open at this point. They are closed
                    ' without saving before Exit Try, because leaving this way skips the Catch
                    ' cleanup.
                    If currCliente.operacionCancelada Then
                        PTent.statusText.Text = "La operación ha sido cancelada."
                        If fileCreated Then oLoans.oDoc.Close(False)
                        If wordOpened Then oLoans.oWord.Quit(False)
                        Exit Try
                    End If

                    If IsNothing(currCliente.selectedDIRow) Then

                        Throw New Exception("Una dirección no fue seleccionada.")
                    End If

                    ' The picked address is copied into a detached row, like the holder's address
                    ' above, so workDI stays valid after the dialog is gone.
                    workDI = oLoans.spDireccionesTable.NewspDireccionesRow()
                    workDI.ItemArray = currCliente.selectedDIRow.ItemArray

                End If


                ' Both the repTitulo and repTitle tokens receive the employee's Titulo.
                .Execute(FindText:="repTitulo", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:=oLoans.spEmpleadosRow.Titulo, _
                             Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="repTitle", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:=oLoans.spEmpleadosRow.Titulo, _
                             Replace:=WdReplace.wdReplaceOne)

                ' Each wdReplaceOne call fills one occurrence. elRepresentante is replaced three
                ' times in this block, which covers up to three places in the template where it
                ' appears.
                .Execute(FindText:="elRepresentante", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:=oLoans.spEmpleadosRow.Nombres & " " & _
                             oLoans.spEmpleadosRow.Apellidos,
                             Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="elRepresentante", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:=oLoans.spEmpleadosRow.Nombres & " " & _
                             oLoans.spEmpleadosRow.Apellidos,
                             Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="repEstadoCivil", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                   MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                   ReplaceWith:=oLoans.retrieveEstadoCivil(oLoans.spEmpleadosRow),
                   Replace:=WdReplace.wdReplaceOne)
                PTent.statusProgressBar.Value += 5

                PTent.Activate()
                PTent.Refresh()

                If developingMachine Then Debug.debugg.handleMessage("Block ...45", _
                                                              "createContratoTitular", _
                                                              developingMachine, developingMachine)

                ' The representative's ID text comes from retrieveIDsDescription for the managing
                ' employee as a gerente entity.
                .Execute(FindText:="RepID", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                   MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                   ReplaceWith:=oLoans.retrieveIDsDescription(curCuentaRow.GestionadaPorEmpleadoID, Entidades.gerente, False),
                   Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="elRepresentante", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:=oLoans.spEmpleadosRow.Nombres & " " & _
                             oLoans.spEmpleadosRow.Apellidos,
                             Replace:=WdReplace.wdReplaceOne)

                ' The branch address here is the employee office's work address chosen above,
                ' formatted by retrieveDireccion.
                .Execute(FindText:="surcursalDireccion", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                   MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                   ReplaceWith:=oLoans.retrieveDireccion(workDI),
                   Replace:=WdReplace.wdReplaceOne)

                ' repFuncion gets the employee's Funcion here and once more further down, one
                ' occurrence per call.
                .Execute(FindText:="repFuncion", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                                 MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                                 ReplaceWith:=oLoans.spEmpleadosRow.Funcion, _
                                                 Replace:=WdReplace.wdReplaceOne)


                .Execute(FindText:="repOcupacion", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                                 MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                                 ReplaceWith:="Representante Financiero", _
                                                 Replace:=WdReplace.wdReplaceOne)


                ' This replaces every laEmpresa in the document at once with PTent.nombreEmpresa.
                .Execute(FindText:="laEmpresa", Wrap:=wordWrap.wdFindContinue, _
                            Replace:=Word.WdReplace.wdReplaceAll, _
                            ReplaceWith:=PTent.nombreEmpresa)


                ' Any error while reading the company ID parameters is swallowed. Generation
                ' continues, and the two tokens stay in the document as they are.
                Try

                    ' When parameter 86 exists, empresaIDNumero gets its value and emprsaIDnombre
                    ' gets parameter 84. Otherwise both tokens are blanked. The token spellings
                    ' must match the template text exactly.
                    If oLoans.spParametrosTA.spParametroIDCount(86) > 0 Then
                        .Execute(FindText:="empresaIDNumero", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:=oLoans.spParametrosTA.spParametroID(86),
                             Replace:=WdReplace.wdReplaceOne)

                        .Execute(FindText:="emprsaIDnombre", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                     MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                     ReplaceWith:=oLoans.spParametrosTA.spParametroID(84),
                     Replace:=WdReplace.wdReplaceOne)

                    Else

                        .Execute(FindText:="empresaIDNumero", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                           MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                           ReplaceWith:="",
                           Replace:=WdReplace.wdReplaceOne)

                        .Execute(FindText:="emprsaIDnombre", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                     MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                     ReplaceWith:="",
                     Replace:=WdReplace.wdReplaceOne)

                    End If

                Catch ex As Exception


                End Try

                If developingMachine Then Debug.debugg.handleMessage("Block ...50", _
                                                              "createContratoTitular", _
                                                              developingMachine, developingMachine)
                'Current Company Installation Fields
                .Execute(FindText:="laNacionalidad", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                                     MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                                     ReplaceWith:=oLoans.spInstalacionRow.EmpresaPais, _
                                                     Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="repFuncion", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:=oLoans.spEmpleadosRow.Funcion, _
                             Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="laEmpresa", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                            MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                            Replace:=WdReplace.wdReplaceOne, _
                            ReplaceWith:=PTent.nombreEmpresa)
                .Execute(FindText:="empresaPais", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                              MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                              ReplaceWith:=oLoans.spInstalacionRow.EmpresaPais, _
                              Replace:=WdReplace.wdReplaceOne)

                ' repEnLaCiudad and ciudadSucursal both take the city of the office address in
                ' workDI.
                .Execute(FindText:="repEnLaCiudad", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                               MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                               ReplaceWith:=workDI.Ciudad, Replace:=WdReplace.wdReplaceOne)
                .Execute(FindText:="ciudadSucursal", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                               MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                               ReplaceWith:=workDI.Ciudad,
                               Replace:=WdReplace.wdReplaceOne)

                ' This token is always replaced with an empty string, so no province text appears
                ' in its place.
                .Execute(FindText:="repEnLaProvincia", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                               MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                               ReplaceWith:="", Replace:=WdReplace.wdReplaceOne)
                ' Unlike the other calls, this one sets MatchWholeWord to False, so elGerenteFirma
                ' is found even when it runs into adjacent characters.
                .Execute(FindText:="elGerenteFirma", MatchCase:=True, MatchWholeWord:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:=oLoans.spEmpleadosRow.Nombres & " " & _
                             oLoans.spEmpleadosRow.Apellidos,
                             Replace:=WdReplace.wdReplaceOne)

                If developingMachine Then Debug.debugg.handleMessage("Block ...55", _
                                                              "createContratoTitular", _
                                                              developingMachine, developingMachine)

                PTent.statusProgressBar.Value += 5

                ' All titular* tokens take the holder's values. They must be filled before the
                ' co-holder section, which replaces oLoans.spClienteRow and the gender strings.
                .Execute(FindText:="titularTitle", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                        MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                        ReplaceWith:=tratamientoDelTitular, _
                        Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="titularNombre", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                         MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                         ReplaceWith:=oLoans.spClienteRow.Nombres & " " & _
                         oLoans.spClienteRow.Apellidos, Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="elGenero", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                         MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                         ReplaceWith:=cGenero, Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="titularNacionalidad", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                                          MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                                          ReplaceWith:=oLoans.spClienteRow.PaisNacimiento,
                                                          Replace:=WdReplace.wdReplaceOne)
                PTent.statusProgressBar.Value += 5

                .Execute(FindText:="titularelEstadoCivil", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                                           MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                                           ReplaceWith:=oLoans.retrieveEstadoCivil(oLoans.spClienteRow),
                                                           Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="titularOcupacion", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                         MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                         ReplaceWith:=oLoans.spClienteRow.Profesion, _
                         Replace:=WdReplace.wdReplaceOne)

                ' titularCedula and titularNumeroID receive the same text: retrieveIDDescription
                ' for the holder with 0 as the ID kind. segundoID asks for the passport kind
                ' instead.
                .Execute(FindText:="titularCedula", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                         MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                         ReplaceWith:=oLoans.retrieveIDDescription(oLoans.spClienteRow.ClienteID, Entidades.contacto, 0), _
                         Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="titularNumeroID", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                         MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                         ReplaceWith:=oLoans.retrieveIDDescription(oLoans.spClienteRow.ClienteID, Entidades.contacto, 0), _
                         Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="segundoID", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                         MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                         ReplaceWith:=oLoans.retrieveIDDescription(oLoans.spClienteRow.ClienteID, Entidades.contacto, _
                         IDCards.pasaporteID), Replace:=WdReplace.wdReplaceOne)

                ' The short address is looked up afresh from the holder's residence records, not
                ' from the address chosen earlier in currDIRow.
                .Execute(FindText:="titularDirCorta", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                         MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                         ReplaceWith:=oLoans.retrieveDireccionShort(oLoans.spClienteRow.ClienteID, _
                                                                    Entidades.contacto, estadoDeDireccion.residencia), _
                         Replace:=WdReplace.wdReplaceOne)

                ' The email address is the holder's default email address, and the three phone
                ' tokens take the residence, mobile and work numbers in that order.
                .Execute(FindText:="titularEmail", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                    MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                    ReplaceWith:= _
                    oLoans.retrieveEmailAddress(oLoans.spClienteRow.ClienteID, _
                                         Entidades.contacto, EstadoDeEmail.defaultEmailAddress), _
                                                   Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="titularTel", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                    MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                    ReplaceWith:= _
                    oLoans.retrieveTel(oLoans.spClienteRow.ClienteID, _
                                Entidades.contacto, EstadoTelefonico.residencia, True), _
                                    Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="titularCel", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                    MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                    ReplaceWith:=oLoans.retrieveTel(oLoans.spClienteRow.ClienteID, _
                                    Entidades.contacto, EstadoTelefonico.celular, True), _
                                    Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="titularTrabTel", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                    MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                    ReplaceWith:=oLoans.retrieveTel(oLoans.spClienteRow.ClienteID, _
                                    Entidades.contacto, EstadoTelefonico.trabajo, True), _
                                    Replace:=WdReplace.wdReplaceOne)


                .Wrap = Word.WdFindWrap.wdFindContinue

                ' currAddress is the formatted residence address fixed at the start, whether it
                ' came from the database or from the picker.
                .Execute(FindText:="titularResidencia", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                        MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                        ReplaceWith:=currAddress,
                        Replace:=WdReplace.wdReplaceOne)
                .Wrap = Word.WdFindWrap.wdFindContinue

                PTent.statusProgressBar.Value += 5

                ' The city and province come from the detached currDIRow snapshot.
                ' titularProvincia and titularEnLaProvincia both receive the province.
                .Execute(FindText:="titularCiudad", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                                    MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                                    ReplaceWith:=currDIRow.Ciudad, _
                                                    Replace:=WdReplace.wdReplaceOne)
                .Execute(FindText:="titularProvincia", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                                    MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                                    ReplaceWith:=currDIRow.Provincia, _
                                                    Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="titularEnLaProvincia", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                                    MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                                    ReplaceWith:=currDIRow.Provincia, _
                                                    Replace:=WdReplace.wdReplaceOne)

                PTent.Activate()
                PTent.Refresh()

                If developingMachine Then Debug.debugg.handleMessage("Block ...60", _
                                                              "createContratoTitular", _
                                                              developingMachine, developingMachine)

                If developingMachine Then Debug.debugg.handleMessage("Block ...65", _
                                                              "createContratoTitular", _
                                                              developingMachine, developingMachine)


                PTent.Activate()
                PTent.Refresh()

                If developingMachine Then Debug.debugg.handleMessage("Block ...70", _
                                                              "createContratoTitular", _
                                                              developingMachine, developingMachine)

                PTent.Activate()
                PTent.Refresh()

                If developingMachine Then Debug.debugg.handleMessage("Block ...75", _
                                                              "createContratoTitular", _
                                                              developingMachine, developingMachine)


                If developingMachine Then Debug.debugg.handleMessage("Block ...076", _
                                                              "createContratoTitular", _
                                                              developingMachine, developingMachine)

                If developingMachine Then Debug.debugg.handleMessage("Block ...76", _
                                                              "createContratoTitular", _
                                                              developingMachine, developingMachine)
                ' The deletrearCifrasEnContratos setting switches the birth date between the long
                ' and short formats of the account culture. It also chooses the spelled or plain
                ' percentage below.
                If deletrearCifrasEnContratos Then
                    .Execute(FindText:="fechaNacimiento", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                       MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                       ReplaceWith:= _
                       oLoans.spClienteRow.FechaDeNacimiento.ToLongDateString,
                       Replace:=WdReplace.wdReplaceOne)
                Else
                    .Execute(FindText:="fechaNacimiento", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                       MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                       ReplaceWith:= _
                       oLoans.spClienteRow.FechaDeNacimiento.ToShortDateString,
                       Replace:=WdReplace.wdReplaceOne)
                End If

                If developingMachine Then Debug.debugg.handleMessage("Block ...78", _
                                    "createContratoTitular", _
                                    developingMachine, developingMachine)

                If developingMachine Then Debug.debugg.handleMessage("Block ...80", _
                                                             "createContratoTitular", _
                                                             developingMachine, developingMachine)


                .Execute(FindText:="CuentaNo", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                         MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                         ReplaceWith:=curCuentaRow.CuentaID, _
                         Replace:=WdReplace.wdReplaceOne)

                ' The creation date is written in long form, while the maturity date below uses
                ' the short form.
                .Execute(FindText:="laFecha", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:= _
                             curCuentaRow.FechaCreada.ToLongDateString,
                             Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="lafechaDeVencimiento", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:= _
                             fechaDeVencimiento.ToShortDateString,
                             Replace:=WdReplace.wdReplaceOne)

                ' Each generated contract receives a new random GUID, so two runs for the same
                ' account carry different identifiers.
                .Execute(FindText:="GUID", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:=Guid.NewGuid().ToString(),
                             Replace:=WdReplace.wdReplaceOne)

                PTent.statusProgressBar.Value += 5

                ' elMonto is replaced everywhere before elMontoEnLetras. The whole-word setting on
                ' the Find object is what stops the shorter token from matching inside the longer
                ' one.
                .Execute(FindText:="elMonto", Forward:=True, Wrap:=Word.WdFindWrap.wdFindContinue, _
                                                    Replace:=Word.WdReplace.wdReplaceAll, _
                                                    ReplaceWith:=montoInicial)

                .Execute(FindText:="elMontoEnLetras", Forward:=True, Wrap:=Word.WdFindWrap.wdFindContinue, _
                         Replace:=Word.WdReplace.wdReplaceAll, _
                         ReplaceWith:=montoLetras)
                ' With spelling on, the percentage is the spelled tasaAnual text. Otherwise it is
                ' just the figure, for example "8.5%".
                If Config.curConf.deletrearCifrasEnContratos Then
                    .Execute(FindText:="elPorciento", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                         MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                         Replace:=WdReplace.wdReplaceOne, _
                         ReplaceWith:=tasaAnual)
                Else
                    .Execute(FindText:="elPorciento", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                                 MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                                 Replace:=WdReplace.wdReplaceOne, _
                                                 ReplaceWith:= _
                                                     oConfig.smoothDecimals(curCuentaRow.Tasa * 100) & "%")

                End If

                PTent.statusProgressBar.Value += 5

                ' elPlazo takes the term text built from periodoEnMeses, for example the spelled
                ' twelve followed by "(12) meses".
                .Execute(FindText:="elPlazo", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                        MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                        ReplaceWith:=frecuenciaPagos,
                                        Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="aLosDias", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                        MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                        ReplaceWith:=dayString,
                                        Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="elMes", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                        MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                        ReplaceWith:=monthString,
                                        Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="theYear", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                                        MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                                        ReplaceWith:=yearString,
                                        Replace:=WdReplace.wdReplaceOne)

                PTent.statusProgressBar.Value += 5
                If developingMachine Then Debug.debugg.handleMessage("Block ...85", _
                                                              "createContratoTitular", _
                                                              developingMachine, developingMachine)


                ' workDI is reused for a second lookup. This time it holds the work address of the
                ' account's branch (SucursalID), which fills the oficina* tokens.
                workDI = Nothing

                rowCount = oLoans.spDireccionesTA.spDireccionCountEntidadIDEstado(curCuentaRow.SucursalID, _
                                                                             Entidades.empresa,
                                                                             estadoDeDireccion.laboral)

                If rowCount > 0 Then
                    workDI = oLoans.retrieveDireccionRow(curCuentaRow.SucursalID, _
                                        Entidades.empresa,
                                        estadoDeDireccion.laboral)
                Else
                    PTent.statusText.Text = oLoans.spEmpleadosRow.Nombres & " no tiene dirección " & _
                        "laboral corriente en el sistema.  " & _
                        "Debe elegir manualmente la dirección que desea utilizar para " & _
                        "el representante en este contrato."

                    Debug.debugg.handleMessage(PTent.statusText.Text)

                    currCliente = New frmCurContacto(PTent,
                                                     oLoans.spEmpleadosRow.EmpleadoID,
                                                     oLoans.spEmpleadosRow.Nombres & " " & _
                                                     oLoans.spEmpleadosRow.Apellidos,
                                                     Entidades.gerente)

                    currCliente.Owner = PTent
                    currCliente.ShowDialog()

                    ' Same cleanup as the earlier cancel after Word was opened: the document is
                    ' closed unsaved and Word quits before leaving through Finally.
                    If currCliente.operacionCancelada Then
                        PTent.statusText.Text = "La operación ha sido cancelada."
                        If fileCreated Then oLoans.oDoc.Close(False)
                        If wordOpened Then oLoans.oWord.Quit(False)
                        Exit Try
                    End If

                    If IsNothing(currCliente.selectedDIRow) Then

                        Throw New Exception("Una dirección no fue seleccionada.")
                    End If

                    workDI = oLoans.spDireccionesTable.NewspDireccionesRow()
                    workDI.ItemArray = currCliente.selectedDIRow.ItemArray

                End If

                If developingMachine Then Debug.debugg.handleMessage("Block ...90", _
                                                               "createContratoTitular", _
                                                               developingMachine, developingMachine)

                ' The office city and province come from the branch address, and the country comes
                ' from the installation row.
                .Execute(FindText:="oficinaCiudad", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                         MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                         ReplaceWith:=workDI.Ciudad,
                         Replace:=WdReplace.wdReplaceOne)
                .Execute(FindText:="oficinaProvincia", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                        MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                        ReplaceWith:=workDI.Provincia, _
                        Replace:=WdReplace.wdReplaceOne)

                .Execute(FindText:="oficinaPais", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                         MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                         ReplaceWith:=oLoans.spInstalacionRow.EmpresaPais,
                         Replace:=WdReplace.wdReplaceOne)


                ' Without a co-holder, the whole co-holder clause is searched as one literal
                ' phrase and removed. This works only if the template contains that phrase
                ' exactly, with the same spaces and punctuation.
                If curCuentaRow.IsCoTituladoIDNull Then
                    .Execute(FindText:="cotitularTitle cotitularNombre identificado con " &
                             "cotitularNumeroID, con domicilio en cotitularResidencia", _
                            MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                            MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                            ReplaceWith:="", Replace:=WdReplace.wdReplaceOne)

                Else

                    ' From here on, oLoans.spClienteRow holds the co-holder, not the holder. Any
                    ' holder token filled after this point would take the co-holder's data.
                    oLoans.spClienteRow = oLoans.spClientesTA.spClienteID( _
                                            curCuentaRow.CoTituladoID).FindByClienteID(curCuentaRow.CoTituladoID)

                    ' The co-holder's gender is mapped the same way as the holder's, and the
                    ' result overwrites the holder's strings.
                    If oLoans.spClienteRow.Genero = Generos.femenino Then
                        tratamientoDelTitular = "la señora"
                        tituloDelTitular = "La Titular"
                        cGenero = "Femenino"
                    ElseIf oLoans.spClienteRow.Genero = Generos.masculino Then
                        tratamientoDelTitular = "el señor"
                        tituloDelTitular = "El Titular"
                        cGenero = "Masculino"
                    Else
                        tratamientoDelTitular = "la entidad"
                        tituloDelTitular = "La Titular"
                        cGenero = "No Aplica"

                    End If

                    ' The co-holder's full name, with a trailing colon, is what fills
                    ' cotitularNombre.
                    clientheString = _
                        oLoans.spClienteRow.Nombres & " " & oLoans.spClienteRow.Apellidos & ":"


                    ' A new detached row is made so that the co-holder's address does not
                    ' overwrite the holder's snapshot.
                    currDIRow = oLoans.spDireccionesTable.NewspDireccionesRow()

                    rowCount = oLoans.spDireccionesTA.spDireccionCountEntidadIDEstado(oLoans.spClienteRow.ClienteID, _
                                                                                      Entidades.contacto, _
                                                                                      estadoDeDireccion.residencia)

                    If rowCount > 0 Then
                        ' The same sequence as for the holder: automatic lookup when a residence
                        ' address exists, copying the row that retrieveDireccion leaves in
                        ' oLoans.spDireccionesRow.
                        currAddress = oLoans.retrieveDireccion(curCuentaRow.CoTituladoID, _
                                                            Entidades.contacto,
                                                            estadoDeDireccion.residencia)

                        currDIRow.ItemArray = oLoans.spDireccionesRow.ItemArray

                    Else
                        PTent.statusText.Text = oLoans.spClienteRow.Nombres & " no tiene dirección " & _
                            "de residencia corriente registrada en el sistema.  " & _
                            "Debe elegir manualmente la dirección que desea utilizar para " & _
                            "el cliente en este contrato."

                        Debug.debugg.handleMessage(PTent.statusText.Text)

                        currCliente = New frmCurContacto(PTent,
                                                         oLoans.spClienteRow.ClienteID,
                                                         oLoans.spClienteRow.Nombres & _
                                                         " " & oLoans.spClienteRow.Apellidos,
                                                         Entidades.contacto)

                        currCliente.Owner = PTent
                        currCliente.ShowDialog()


                        ' Cancelling the co-holder's address closes the document unsaved and quits
                        ' Word, as in the other cancel branches after Word was opened.
                        If currCliente.operacionCancelada Then
                            PTent.statusText.Text = "La operación ha sido cancelada."
                            If fileCreated Then oLoans.oDoc.Close(False)
                            If wordOpened Then oLoans.oWord.Quit(False)
                            Exit Try
                        End If

                        If IsNothing(currCliente.selectedDIRow) Then

                            Throw New Exception("Una dirección para " & oLoans.spClienteRow.Nombres & _
                                                " no fue seleccionada.")
                        End If

                        currAddress = oLoans.retrieveDireccion(currCliente.selectedDIRow)

                        currDIRow.ItemArray = currCliente.selectedDIRow.ItemArray
                    End If


                    ' Spelled as in the clause deleted above when there is no co-holder.
                    .Execute(FindText:="cotitularTitle", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                        MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                        ReplaceWith:=tratamientoDelTitular, _
                        Replace:=WdReplace.wdReplaceOne)

                    .Execute(FindText:="cotitularNombre", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:=clientheString,
                             Replace:=WdReplace.wdReplaceOne)

                    ' The co-holder's ID text is fetched with the same ID kind 0 as the holder's
                    ' titularNumeroID.
                    .Execute(FindText:="cotitularNumeroID", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:= _
                        oLoans.retrieveIDDescription(oLoans.spClienteRow.ClienteID, Entidades.contacto, 0), _
                             Replace:=WdReplace.wdReplaceOne)

                    .Execute(FindText:="cotitularResidencia", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, _
                             MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, _
                             ReplaceWith:=currAddress,
                             Replace:=WdReplace.wdReplaceOne)

                End If

                PTent.Activate()
                PTent.Refresh()

            End With

            If developingMachine Then Debug.debugg.handleMessage("Block ...95", _
                                                          "createContratoTitular", _
                                                          developingMachine, developingMachine)
            If developingMachine Then Debug.debugg.handleMessage("Block ...100", _
                                                          "createContratoTitular", _
                                                          developingMachine, developingMachine)

            ' The document is saved before any print or display choice, so the file on disk is
            ' complete in both branches.
            oLoans.oDoc.Save()

            Dim imprimirDocumento As Boolean = False

            ' The stored imprimir_Contratos parameter decides whether to print. The False passed
            ' in is returned when the parameter is not set.
            imprimirDocumento = oLoans.downloadParametro(Parametros.imprimir_Contratos, imprimirDocumento)

            ' When printing, the document is printed, then closed without saving again (it was
            ' just saved), and Word quits.
            If imprimirDocumento Then
                oLoans.oDoc.PrintOut()

                oLoans.oDoc.Close(False)
                oLoans.oWord.Quit(False)
                PTent.Activate()
                PTent.Refresh()
            Else
                ' Turns back on the spelling, screen updating and visibility that were switched
                ' off before the replacements. The document is then shown in a normal window and
                ' brought forward.
                oLoans.oWord.Options.CheckSpellingAsYouType = True
                oLoans.oWord.ScreenUpdating = True
                oLoans.oWord.Visible = True
                oLoans.oWord.WindowState = Word.WdWindowState.wdWindowStateNormal

                oLoans.oWord.Activate()

                ' This drops this process's reference so that Word stays open for the user to edit
                ' or print. After the release, oLoans.oWord must not be used again from this code.
                ' Only a COM Word has a reference to release (the stand-in has none).
                If System.Runtime.InteropServices.Marshal.IsComObject(oLoans.oWord) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oLoans.oWord)

            End If

            If developingMachine Then Debug.debugg.handleMessage("Block ...110", _
                                                         "createContratoTitular", _
                                                         developingMachine, developingMachine)


            ' The success message is set only on the normal path. The cancel and error paths leave
            ' their own text in the status bar.
            PTent.statusText.Text = "El contrato de certificado financiero " & _
                                curCuentaRow.CuentaID & " ha sido procesado satisfactoriamente."
            Debug.debugg.handleMessage(PTent.statusText.Text)

        Catch ex As Exception

            ' Errors are logged and shown to the user. Then the document is closed unsaved and
            ' Word quits, each only if the matching flag shows that step was reached.
            Debug.debugg.debugLog(ex, True, Nothing)
            Debug.debugg.handleMessage(ex.Message)

            If fileCreated Then

                oLoans.oDoc.Close(False)
            End If

            If wordOpened Then

                oLoans.oWord.Quit(False)
            End If

        Finally

            Try

                ' Restores the culture captured before the Try and releases PTent's busy state on
                ' every exit. It has its own Try so that an error here is only logged.
                System.Threading.Thread.CurrentThread.CurrentCulture = prevCulture
                PTent.creatingInforme = False
                PTent.switchStatus(False)
            Catch ex As Exception
                Debug.debugg.debugLog(ex, displayMessages, Nothing)
            End Try

            ' Forces a garbage collection after the Word work. A failure here is logged separately
            ' and does not affect the result.
            Try
                GC.Collect()
            Catch ex As Exception
                Debug.debugg.debugLog(ex, displayMessages, Nothing)
            End Try

        End Try
    End Sub


End Class
