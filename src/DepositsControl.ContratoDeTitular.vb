' Builds a contract document for the account in curCuentaRow. It loads the account holder, the
' managing employee and the office addresses through oLoans, opens a copy of a template in a new
' Word instance, and fills it by running replace-all on named placeholder words. When a needed
' address is not on record, the user picks one in a frmCurContacto dialog, and cancelling there
' ends the run. The Word application and document are shared through oLoans.oWord and oLoans.oDoc,
' so Word must be created before openOfficeFile runs and the Find object is taken from its
' Selection after that. The thread culture is switched to the account's currency culture for all
' formatting and restored in Finally, and the saved file is then either printed or left open for
' the user, depending on a stored parameter.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports CoreDB.factoryBase
Imports CoreDB.functions
Imports CoreDB.selpros
Imports Config.curConf
Imports CoreDB.IOBase
Imports CoreDB.dbData
Imports CoreDB.coreData
Imports coreTypes
Imports coreTech.dataManager
Imports Debug


Partial Public Class DepositsControl
    Inherits UserControl


#Region "Actos"

    ''' <summary>
    ''' Expects curCuentaRow, oLoans and PTent to be set before it is called. Every failure inside
    ''' the outer Try is caught, logged and shown as a message instead of being thrown, so callers
    ''' learn of an error only through PTent's status text and the debug log.
    ''' </summary>
    Private Sub createContratoTitular()


        ' These numbered trace messages are only sent when developingMachine is set and do not
        ' change the result.
        If developingMachine Then debugg.handleMessage("Entered createContratoTitular ...0", "createContratoTitular", developingMachine, developingMachine)

        ' These two flags record how far setup got, so the cancel paths and the Catch block close
        ' only what was actually opened. docOpened is set right after the document opens, and
        ' wordopened right after the Word instance is created.
        Dim docOpened As Boolean = False
        Dim wordopened As Boolean = False

        ' Template folder used for the contract template below.
        Dim wordTemplateDir As String = templateDir & "\Actos"


        Dim padresLen As Integer = 0
        Dim dirFoundRows As Integer = 0


        ' One dialog variable is reused for each of the three address fallbacks (holder,
        ' representative, branch office); each fallback creates a new instance.
        Dim dc As CoreBase.frmCurContacto = Nothing

        Dim filedesc As String = Nothing

        ' Detached copies of address rows are kept here so later replacements read Ciudad and
        ' Provincia from a fixed row, whatever oLoans' shared row holds by then.
        Dim titularDirRow As CoreDB.ContactsDS.spDireccionesRow = Nothing
        Dim elRepresentante As String = Nothing
        Dim oficinaDirRow As CoreDB.ContactsDS.spDireccionesRow = Nothing
        Dim elGerente As String = Nothing
        Dim instalacionesDirRow As CoreDB.ContactsDS.spDireccionesRow = Nothing

        Dim genText As String = Nothing
        Dim elTitular As String = Nothing
        Dim elGenero As String = Nothing
        ' Captured before the culture change below so Finally can put the thread back to its
        ' previous culture on every exit path, including Return, Exit Try and exceptions.
        Dim prevCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture


        Try

            If developingMachine Then debugg.handleMessage("Declared Variables ...5", "createContratoTitular", developingMachine, developingMachine)

            PTent.statusText.Text = "Procesando parámetros para documentos de Contrato " & Me.curCuentaRow.CuentaID & "..."


            ' When assemblies have to be installed first, this run only installs them and returns
            ' without building a document, so the user must start the contract again. Finally
            ' still runs and calls switchStatus(False), even though switchStatus(True) has not
            ' been called yet.
            If assembliesOnInstallation Then
                If Not assembliesInstalled Then
                    oLoans.installAssemblies()
                    Return
                End If
            End If


            ' The busy state is switched on only after the install check; Finally switches it off
            ' again.
            PTent.switchStatus(True)


            ' Loads the holder's client row into the shared oLoans.spClienteRow, which the rest of
            ' the method reads many times. If FindByClienteID finds no match, later member access
            ' on the row raises an exception that the outer Catch reports.
            Me.oLoans.spClienteRow = Me.oLoans.spClientesTA.spClienteID(CInt(Me.curCuentaRow.TituladoID)).FindByClienteID(Me.curCuentaRow.TituladoID)


            Dim sLang As String = Nothing

            ' From here on, FormatCurrency, ToLongDateString, ToShortDateString and the
            ' Decimal.Parse in the term calculation all use the account's MonedaCulture rather
            ' than the user's culture.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(curCuentaRow.MonedaCulture)

            If developingMachine Then debugg.handleMessage("Block ...15", "createContratoTitular", developingMachine, developingMachine)


            ' A new row from the same table has the right columns, and assigning ItemArray copies
            ' the values without attaching the row to the table.
            titularDirRow = oLoans.spDireccionesTable.NewspDireccionesRow

            ' Counts the holder's addresses in the corriente state. Zero sends the user to the
            ' manual picker; any positive count uses retrieveDireccion.
            dirFoundRows = CInt(oLoans.spDireccionesTA.spDireccionCountEntidadIDEstado(CLng(oLoans.spClienteRow.ClienteID), CByte(Entidades.clientes), CByte(estadoDeDireccion.corriente)))
            If dirFoundRows > 0 Then
                ' filedesc holds the text of the full address, which later replaces
                ' titularResidencia.
                filedesc = oLoans.retrieveDireccion(Me.curCuentaRow.TituladoID, Entidades.clientes, estadoDeDireccion.corriente)
                ' Copies whatever oLoans.spDireccionesRow holds right after retrieveDireccion
                ' returns, so the order of these two lines matters.
                titularDirRow.ItemArray = oLoans.spDireccionesRow.ItemArray

            Else
                PTent.statusText.Text = Me.oLoans.spClienteRow.Nombres & " no tiene dirección de residencia corriente registrada en el sistema.  Debe elegir manualmente la dirección que desea utilizar para el cliente en este contrato."
                debugg.handleMessage(PTent.statusText.Text)
                ' The dialog is owned by PTent and shown modally, so the method waits here until
                ' the user picks an address or cancels.
                dc = New CoreBase.frmCurContacto(PTent, Me.oLoans.spClienteRow.ClienteID, Me.oLoans.spClienteRow.Nombres & " " & Me.oLoans.spClienteRow.Apellidos, Entidades.clientes)
                dc.Owner = PTent
                dc.ShowDialog()

                ' Word has not been started yet on this path, so Exit Try needs no cleanup beyond
                ' what Finally does.
                If dc.operacionCancelada Then
                    PTent.statusText.Text = "La operación ha sido cancelada."
                    Exit Try
                End If

                ' If the dialog closes without a selection, generation goes on: the message text
                ' stands in for the address in the document, and titularDirRow stays as the blank
                ' new row.
                If IsNothing(dc.selectedDIRow) Then
                    filedesc = "Una dirección para " & Me.oLoans.spClienteRow.Nombres & " no fue seleccionada."
                Else
                    filedesc = oLoans.retrieveDireccion(dc.selectedDIRow)
                    titularDirRow.ItemArray = dc.selectedDIRow.ItemArray

                End If

            End If
            If developingMachine Then debugg.handleMessage("Block ...20", "createContratoTitular", developingMachine, developingMachine)

            ' Setting the bar to 5 restarts the count. The increments that follow on the success
            ' path add up to 85 by the time the date placeholders are filled.
            PTent.statusProgressBar.Value = 5
            Me.PTent.Activate()
            Me.PTent.Refresh()

            ' Starts a separate Word instance through late binding. From here on the cancel paths
            ' and the Catch block quit it using wordopened.
            oLoans.oWord = CreateObject("Word.Application")
            wordopened = True

            PTent.statusProgressBar.Value += 5
            Me.PTent.Activate()
            Me.PTent.Refresh()

            ' Any Genero other than Femenino or Masculino is treated as a legal entity: the title
            ' becomes "la entidad" and the gender text "No Aplica", while the holder label keeps
            ' the feminine article.
            If oLoans.spClienteRow.Genero = eGenero.Femenino Then
                genText = "la señora"
                elTitular = "La Titular"
                elGenero = "Femenino"
            ElseIf oLoans.spClienteRow.Genero = eGenero.Masculino Then
                genText = "el señor"
                elTitular = "El Titular"
                elGenero = "Masculino"
            Else
                genText = "la entidad"
                elTitular = "La Titular"
                elGenero = "No Aplica"
            End If

            If developingMachine Then debugg.handleMessage("Block ...25", "createContratoTitular", developingMachine, developingMachine)


            If developingMachine Then debugg.handleMessage("Block ...30", "createContratoTitular", developingMachine, developingMachine)


            Dim printedSomething As Boolean = True
            Dim choice As templateFiles = templateFiles.ninguno
            ' Contracts are written to a Contratos folder under oLoans.rootDataDir.
            ' CreateDirectory also creates any missing parent folders, and the Exists check avoids
            ' an extra call when the folder is already there.
            Dim contratoDir As String = oLoans.rootDataDir & "\Contratos"
            Dim fname1 As String = Nothing
            Dim targetFile As String = Nothing


            If Not Directory.Exists(contratoDir) Then
                Directory.CreateDirectory(contratoDir)
            End If
            Dim wordTemplate As String = Nothing

            ' The file name is made from the account, the client's full name and the current date
            ' in dateFormat, with "/" as "-" (a "/" would make folders). Any other character the
            ' names produce that file names do not allow makes targetFile invalid.
            fname1 = "Contrato de Aportes " & Me.curCuentaRow.CuentaID & " " & Me.oLoans.spClienteRow.Nombres & " " & Me.oLoans.spClienteRow.Apellidos & " " & Format(Me.oLoans.currentDate, dateFormat).Replace("/", "-") & ".doc"


            ' The template path and the templateFiles choice are passed together to
            ' openOfficeFile.
            wordTemplate = wordTemplateDir & "\ContratoDeAportes.dll"
            choice = templateFiles.contratoDeAportes
            targetFile = contratoDir & "\" & fname1


            ' The replacements and Save below all work on oLoans.oDoc and on the Selection of
            ' oLoans.oWord, so this call must leave the target file open in that Word instance.
            oLoans.openOfficeFile(targetFile, fname1, wordTemplate, choice, True)
            docOpened = True

            PTent.statusProgressBar.Value += 15
            Me.PTent.Activate()
            Me.PTent.Refresh()


            ' Word is kept hidden and unrefreshed, with live spell checking off, while the many
            ' replace-all passes run. These settings are turned back on only in the branch that
            ' shows the document to the user.
            oLoans.oWord.ScreenUpdating = False
            oLoans.oWord.Visible = False

            oLoans.oWord.Options.CheckSpellingAsYouType = False


            Me.PTent.Activate()
            Me.PTent.Refresh()


            Dim fecha As String = Nothing
            Dim fechaAsFecha As Boolean = True

            ' The value passed in (True) serves as the default for the stored parameter. The
            ' result chooses between oLoans.getfecha and the culture's long date format for the
            ' account's creation date.
            fechaAsFecha = CBool(oLoans.downloadParametro(Parametros.fechaAsFecha, fechaAsFecha))

            If fechaAsFecha Then
                fecha = oLoans.getfecha(Me.curCuentaRow.FechaCreada)
            Else
                fecha = Me.curCuentaRow.FechaCreada.ToLongDateString
            End If

            Dim titularEncabezado As String = Me.oLoans.spClienteRow.Nombres & " " & Me.oLoans.spClienteRow.Apellidos & ":"
            PTent.statusProgressBar.Value += 5

            Dim sMonto As String = Nothing
            Dim lMonto As Decimal = 0

            ' Asks for one credit transaction of the account and takes the row at index 0. If
            ' nothing comes back, lMonto stays 0 and the contract shows a zero amount.
            Me.oLoans.spTransaccionesTable = Me.oLoans.spTransaccionesTA.spTopXTransaccionesCuentaID(1, Me.curCuentaRow.CuentaID, eTransacciones.Credito)
            If Me.oLoans.spTransaccionesTable.Count > 0 Then
                Me.oLoans.spTransaccionRow = Me.oLoans.spTransaccionesTable(0)
                lMonto = Me.oLoans.spTransaccionRow.Monto
            End If

            ' The amount is rounded to oConfig.decimalPlaces for the spelled-out words, followed
            ' by the same amount in the currency culture's format inside parentheses, with no
            ' space before the parenthesis.
            sMonto = Config.spellNumber.readNumber(Decimal.Round(lMonto, oConfig.decimalPlaces)) & "(" & FormatCurrency(lMonto, oConfig.decimalPlaces) & ")"


            Dim sTasa As String
            ' Tasa is stored as a fraction and multiplied by 100 here. For example, a Tasa of 0.05
            ' becomes 5, spelled out and followed by "por ciento" and the figure with a % sign.
            sTasa = Config.spellNumber.readNumber(Me.curCuentaRow.Tasa * 100) & " por ciento (" & oConfig.smoothDecimals(Me.curCuentaRow.Tasa * 100) & "%) "


            Dim sPlazo As String = Nothing

            ' The term defaults to 12 months when FechaPlazo is null.
            Dim lPlazo As Integer = 12

            If Not Me.curCuentaRow.IsFechaPlazoNull Then
                Dim sCuenta As TimeSpan = Me.curCuentaRow.FechaPlazo.Subtract(Me.curCuentaRow.FechaCreada)
                ' The term in months is the day count divided by 30, rounded to a whole number. In
                ' VB, "/" gives a Double, which is turned into text and parsed under the current
                ' culture. Decimal.Round(x, 0) rounds halves to even: 365 days gives 12.17 and so
                ' 12, 45 days gives 1.5 and so 2, and 75 days gives 2.5 and so 2.
                lPlazo = Convert.ToInt32(Decimal.Round(Decimal.Parse(sCuenta.Days / 30), 0))
            End If

            sPlazo = Config.spellNumber.readNumber(lPlazo) & "(" & oConfig.smoothDecimals(lPlazo)

            ' Both 0 and 1 take the singular "mes"; 2 and above take "meses".
            If lPlazo < 2 Then
                sPlazo += ") mes"
            Else
                sPlazo += ") meses"
            End If

            Dim sDia As String = Nothing
            Dim sMes As String = Nothing
            Dim sYear As String = Nothing

            ' Each part of the creation date (day, month, year) is spelled out and followed by its
            ' figure in parentheses, in the same style as the amount.
            sDia = Config.spellNumber.readNumber(Me.curCuentaRow.FechaCreada.Day) & "(" & oConfig.smoothDecimals(Me.curCuentaRow.FechaCreada.Day) & ")"
            sMes = Config.spellNumber.readNumber(Me.curCuentaRow.FechaCreada.Month) & "(" & oConfig.smoothDecimals(Me.curCuentaRow.FechaCreada.Month) & ")"
            sYear = Config.spellNumber.readNumber(Me.curCuentaRow.FechaCreada.Year) & "(" & oConfig.smoothDecimals(Me.curCuentaRow.FechaCreada.Year) & ")"



            PTent.statusProgressBar.Value += 5

            If developingMachine Then debugg.handleMessage("Block ...35", "createContratoTitular", developingMachine, developingMachine)

            ' Loads the managing employee into the shared oLoans.spEmpleadosRow. Every rep*
            ' placeholder and the signature name below come from this row.
            Me.oLoans.spEmpleadosRow = Me.oLoans.spEmpleadosTA.spEmpleadoID(Me.curCuentaRow.GestionadaPorEmpleadoID).FindByEmpleadoID(Me.curCuentaRow.GestionadaPorEmpleadoID)
            Dim myUser As String = CStr(Me.oLoans.spIDCardsTA.spIDCardPrimaria(CInt(Me.curCuentaRow.GestionadaPorEmpleadoID), CByte(Entidades.empleados), CByte(eTipoDeID.CedulaDeIdentidad)))

            Dim imaLetter As String = Nothing

            If Me.oLoans.spEmpleadosRow.Genero = eGenero.Femenino Then
                imaLetter = "la "
            ElseIf Me.oLoans.spEmpleadosRow.Genero = eGenero.Masculino Then
                imaLetter = "el "
            Else
                imaLetter = "la "
            End If

            Dim representanteDirRow As CoreDB.ContactsDS.spDireccionesRow = Nothing

            PTent.Activate()
            PTent.Refresh()

            PTent.statusProgressBar.Value += 5


            PTent.statusText.Text = "Procesando parámetros del Contrato " & Me.curCuentaRow.CuentaID & "..."

            Dim letters As Integer = 0


            ' The Find object belongs to the Selection of the Word instance that holds the opened
            ' contract. Wrap continue together with replace-all makes each Execute cover the whole
            ' document, wherever the selection sits.
            Dim findit As Word.Find = oLoans.oWord.Selection.Find
            findit.Replacement.ClearFormatting()
            findit.ClearFormatting()
            findit.Wrap = WdFindWrap.wdFindContinue
            ' These settings stay on the Find object. Calls below that pass only a few arguments
            ' take the remaining options, such as match case and whole word, from its current
            ' state.
            findit.MatchWholeWord = True

            findit.Forward = True '  вперед по тексту
            findit.MatchCase = True
            findit.MatchAllWordForms = True


            PTent.statusProgressBar.Value += 5


            PTent.statusProgressBar.Value += 5

            If developingMachine Then debugg.handleMessage("Block ...40", "createContratoTitular", developingMachine, developingMachine)

            ' The representative's address is the laboral address of the employee's office
            ' (OficinaID), not of the employee.
            dirFoundRows = CInt(Me.oLoans.spDireccionesTA.spDireccionCountEntidadIDEstado(CLng(Me.oLoans.spEmpleadosRow.OficinaID), CByte(Entidades.oficinas), CByte(estadoDeDireccion.laboral)))
            If dirFoundRows > 0 Then
                representanteDirRow = oLoans.retrieveDireccionRow(oLoans.spEmpleadosRow.OficinaID, Entidades.oficinas, estadoDeDireccion.laboral)
            Else
                PTent.statusText.Text = Me.oLoans.spEmpleadosRow.Nombres & " no tiene dirección laboral corriente en el sistema.  Debe elegir manualmente la dirección que desea utilizar para el representante en este contrato."
                debugg.handleMessage(PTent.statusText.Text)
                ' The fallback dialog lists the employee's contacts, so the chosen address is
                ' copied into a new detached row.
                dc = New CoreBase.frmCurContacto(PTent, Me.oLoans.spEmpleadosRow.EmpleadoID, Me.oLoans.spEmpleadosRow.Nombres & " " & Me.oLoans.spEmpleadosRow.Apellidos, Entidades.empleados)
                dc.Owner = PTent
                dc.ShowDialog()

                If dc.operacionCancelada Then
                    PTent.statusText.Text = "La operación ha sido cancelada."
                    ' At this point the document and Word are open, so cancelling here closes the
                    ' document without saving and quits Word before leaving the Try.
                    If docOpened Then oLoans.oDoc.Close(False)
                    If wordopened Then oLoans.oWord.Quit(False)
                    Exit Try
                End If

                If IsNothing(dc.selectedDIRow) Then
                    ' A missing selection here is not filled with a message as it is for the
                    ' holder. The exception goes to the outer Catch, which logs it and closes
                    ' Word.
                    Throw New Exception("Una dirección no fue seleccionada.")

                Else
                    representanteDirRow = oLoans.spDireccionesTable.NewspDireccionesRow
                    representanteDirRow.ItemArray = dc.selectedDIRow.ItemArray

                End If
            End If

            ' With MatchWholeWord on, a placeholder is only replaced where it stands as a whole
            ' word in the template.
            findit.Execute(FindText:="repTitulo", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spEmpleadosRow.Titulo)
            findit.Execute(FindText:="repTitle", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spEmpleadosRow.Titulo)

            findit.Execute(FindText:="elRepresentante", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spEmpleadosRow.Nombres & " " & Me.oLoans.spEmpleadosRow.Apellidos)
            findit.Execute(FindText:="elRepresentante", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spEmpleadosRow.Nombres & " " & Me.oLoans.spEmpleadosRow.Apellidos)
            findit.Execute(FindText:="repEstadoCivil", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.retrieveEstadoCivil(Me.oLoans.spEmpleadosRow))



            PTent.statusProgressBar.Value += 5
            Me.PTent.Activate()
            Me.PTent.Refresh()

            If developingMachine Then debugg.handleMessage("Block ...45", "createContratoTitular", developingMachine, developingMachine)

            ' RepID is filled with the description of the employee's IDs returned by
            ' retrieveIDsDescription.
            findit.Execute(FindText:="RepID", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=oLoans.retrieveIDsDescription(curCuentaRow.GestionadaPorEmpleadoID, Entidades.empleados, False))
            findit.Execute(FindText:="elRepresentante", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spEmpleadosRow.Nombres & " " & Me.oLoans.spEmpleadosRow.Apellidos)


            ' The representative's office address is written out in full with retrieveDireccion;
            ' the city fields below come from the same row.
            findit.Execute(FindText:="surcursalDireccion", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=oLoans.retrieveDireccion(representanteDirRow))
            findit.Execute(FindText:="repFuncion", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spEmpleadosRow.Funcion)
            findit.Execute(FindText:="repOcupacion", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:="Representante Financiero")

            ' Only the find text, wrap and replacement are passed here, so matching follows the
            ' Find object's current options.
            findit.Execute(FindText:="laEmpresa", Wrap:=wordWrap.wdFindContinue, Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:=PTent.nombreEmpresa)

            Try
                ' When parameter 86 exists, parameters 86 and 84 fill the company identification
                ' placeholders; otherwise both placeholders are blanked. Any exception in this
                ' block is swallowed, so a failed lookup leaves these placeholders as they are and
                ' generation goes on.
                If Me.oLoans.spParametrosTA.spParametroIDCount(86) > 0 Then
                    findit.Execute(FindText:="empresaIDNumero", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spParametrosTA.spParametroID(86))
                    findit.Execute(FindText:="emprsaIDnombre", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spParametrosTA.spParametroID(84))
                Else
                    findit.Execute(FindText:="empresaIDNumero", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:="")
                    findit.Execute(FindText:="emprsaIDnombre", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:="")
                End If
            Catch ex As Exception

            End Try


            If developingMachine Then debugg.handleMessage("Block ...50", "createContratoTitular", developingMachine, developingMachine)

            ' The country texts come from oLoans.spInstalacionRow, which must already be loaded.
            findit.Execute(FindText:="laNacionalidad", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spInstalacionRow.EmpresaPais)
            findit.Execute(FindText:="repFuncion", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spEmpleadosRow.Funcion)
            findit.Execute(FindText:="laEmpresa", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=PTent.nombreEmpresa)
            findit.Execute(FindText:="empresaPais", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spInstalacionRow.EmpresaPais)
            findit.Execute(FindText:="repEnLaCiudad", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=representanteDirRow.Ciudad)

            findit.Execute(FindText:="ciudadSucursal", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=representanteDirRow.Ciudad)
            ' The representative's province placeholder is always removed instead of filled.
            findit.Execute(FindText:="repEnLaProvincia", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:="")

            ' MatchWholeWord is off for this call only, so elGerenteFirma is also replaced where
            ' it appears inside a longer word.
            findit.Execute(FindText:="elGerenteFirma", MatchCase:=True, MatchWholeWord:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spEmpleadosRow.Nombres & " " & Me.oLoans.spEmpleadosRow.Apellidos)

            If developingMachine Then debugg.handleMessage("Block ...55", "createContratoTitular", developingMachine, developingMachine)

            PTent.statusProgressBar.Value += 5

            ' genText, elGenero and the holder's name come from the gender mapping and client row
            ' built earlier.
            findit.Execute(FindText:="titularTitle", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=genText)
            findit.Execute(FindText:="titularNombre", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spClienteRow.Nombres & " " & Me.oLoans.spClienteRow.Apellidos)
            findit.Execute(FindText:="elGenero", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=elGenero)
            findit.Execute(FindText:="titularNacionalidad", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spClienteRow.PaisNacimiento)


            PTent.statusProgressBar.Value += 5

            findit.Execute(FindText:="titularelEstadoCivil", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.retrieveEstadoCivil(Me.oLoans.spClienteRow))
            findit.Execute(FindText:="titularOcupacion", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spClienteRow.Profesion)
            ' titularCedula and titularNumeroID are both filled from the holder's Cédula record;
            ' segundoID uses the passport record.
            findit.Execute(FindText:="titularCedula", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=oLoans.retrieveIDDescription(oLoans.spClienteRow.ClienteID, Entidades.clientes, eTipoDeID.CedulaDeIdentidad))

            findit.Execute(FindText:="titularNumeroID", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=oLoans.retrieveIDDescription(oLoans.spClienteRow.ClienteID, Entidades.clientes, eTipoDeID.CedulaDeIdentidad))

            findit.Execute(FindText:="segundoID", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=oLoans.retrieveIDDescription(oLoans.spClienteRow.ClienteID, Entidades.clientes, eTipoDeID.pasaporte))


            ' The short address is looked up again by client ID in the corriente state, so it does
            ' not follow an address picked manually in the dialog.
            findit.Execute(FindText:="titularDirCorta", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=oLoans.retrieveDireccionShort(oLoans.spClienteRow.ClienteID, Entidades.clientes, estadoDeDireccion.corriente))


            findit.Execute(FindText:="titularEmail", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=oLoans.retrieveEmailAddress(oLoans.spClienteRow.ClienteID, Entidades.clientes, EstadoDeEmail.trabajo))

            findit.Execute(FindText:="titularTel", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=oLoans.retrieveTel(oLoans.spClienteRow.ClienteID, Entidades.clientes, EstadoTelefonico.residencia, True))
            findit.Execute(FindText:="titularCel", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=oLoans.retrieveTel(oLoans.spClienteRow.ClienteID, Entidades.clientes, EstadoTelefonico.celular, True))
            findit.Execute(FindText:="titularTrabTel", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=oLoans.retrieveTel(oLoans.spClienteRow.ClienteID, Entidades.clientes, EstadoTelefonico.trabajo, True))
            findit.Wrap = WdFindWrap.wdFindContinue
            ' filedesc holds either the full current address, the address picked in the dialog, or
            ' the "not selected" message.
            findit.Execute(FindText:="titularResidencia", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=filedesc)
            findit.Wrap = WdFindWrap.wdFindContinue


            PTent.statusProgressBar.Value += 5

            ' City and province come from the detached titularDirRow copy built at the start.
            findit.Execute(FindText:="titularCiudad", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=titularDirRow.Ciudad)
            findit.Execute(FindText:="titularProvincia", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=titularDirRow.Provincia)
            findit.Execute(FindText:="titularEnLaProvincia", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=titularDirRow.Provincia)

            Me.PTent.Activate()
            Me.PTent.Refresh()


            If developingMachine Then debugg.handleMessage("Block ...60", "createContratoTitular", developingMachine, developingMachine)

            If developingMachine Then debugg.handleMessage("Block ...65", "createContratoTitular", developingMachine, developingMachine)

            Me.PTent.Activate()
            Me.PTent.Refresh()


            If developingMachine Then debugg.handleMessage("Block ...70", "createContratoTitular", developingMachine, developingMachine)


            Me.PTent.Activate()
            Me.PTent.Refresh()

            If developingMachine Then debugg.handleMessage("Block ...75", "createContratoTitular", developingMachine, developingMachine)


            If developingMachine Then debugg.handleMessage("Block ...076", "createContratoTitular", developingMachine, developingMachine)


            If developingMachine Then debugg.handleMessage("Block ...76", "createContratoTitular", developingMachine, developingMachine)

            ' The same flag that picks the spelled-out rate also picks the long or short culture
            ' date format for the holder's birth date.
            If deletrearCifrasEnContratos Then
                findit.Execute(FindText:="fechaNacimiento", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spClienteRow.FechaDeNacimiento.ToLongDateString)
            Else
                findit.Execute(FindText:="fechaNacimiento", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spClienteRow.FechaDeNacimiento.ToShortDateString)
            End If
            If developingMachine Then debugg.handleMessage("Block ...78", "createContratoTitular", developingMachine, developingMachine)

            If developingMachine Then debugg.handleMessage("Block ...80", "createContratoTitular", developingMachine, developingMachine)

            ' laFecha is the date of generation (oLoans.currentTime), not the account's creation
            ' date.
            findit.Execute(FindText:="laFecha", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.currentTime.ToLongDateString)

            PTent.statusProgressBar.Value += 5


            ' sMonto already holds the spelled-out amount with its figure; the other match options
            ' come from the Find object's current state.
            findit.Execute(FindText:="elMonto", Forward:=True, Wrap:=WdFindWrap.wdFindContinue, Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:=sMonto)

            ' With spelling off, the rate is given only as the figure with %, for example 5% for a
            ' Tasa of 0.05.
            If deletrearCifrasEnContratos Then
                findit.Execute(FindText:="elPorciento", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=sTasa)
            Else
                findit.Execute(FindText:="elPorciento", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=oConfig.smoothDecimals(Me.curCuentaRow.Tasa * 100) & "%")

            End If
            PTent.statusProgressBar.Value += 5

            findit.Execute(FindText:="elPlazo", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=sPlazo)

            ' These fill the day, month and year of the account's creation date, prepared earlier
            ' from FechaCreada.
            findit.Execute(FindText:="aLosDias", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=sDia)
            findit.Execute(FindText:="elMes", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=sMes)
            findit.Execute(FindText:="theYear", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=sYear)
            PTent.statusProgressBar.Value += 5

            If developingMachine Then debugg.handleMessage("Block ...85", "createContratoTitular", developingMachine, developingMachine)
            If developingMachine Then debugg.handleMessage("Block ...90", "createContratoTitular", developingMachine, developingMachine)


            Dim sepOficinas As CoreDB.ContactsDS.spDireccionesRow = Nothing

            ' The branch office for oficina* is the account's SucursalID, looked up in the laboral
            ' state. The fallback, its cancel handling and its error on no selection work the same
            ' way as for the representative.
            dirFoundRows = CInt(Me.oLoans.spDireccionesTA.spDireccionCountEntidadIDEstado(CLng(Me.curCuentaRow.SucursalID), CByte(Entidades.oficinas), CByte(estadoDeDireccion.laboral)))
            If dirFoundRows > 0 Then
                sepOficinas = oLoans.retrieveDireccionRow(Me.curCuentaRow.SucursalID, Entidades.oficinas, estadoDeDireccion.laboral)
            Else
                PTent.statusText.Text = Me.oLoans.spEmpleadosRow.Nombres & " no tiene dirección laboral corriente en el sistema.  Debe elegir manualmente la dirección que desea utilizar para el representante en este contrato."
                debugg.handleMessage(PTent.statusText.Text)
                dc = New CoreBase.frmCurContacto(PTent, Me.oLoans.spEmpleadosRow.EmpleadoID, Me.oLoans.spEmpleadosRow.Nombres & " " & Me.oLoans.spEmpleadosRow.Apellidos, Entidades.empleados)
                dc.Owner = PTent
                dc.ShowDialog()

                If dc.operacionCancelada Then
                    PTent.statusText.Text = "La operación ha sido cancelada."
                    If docOpened Then oLoans.oDoc.Close(False)
                    If wordopened Then oLoans.oWord.Quit(False)
                    Exit Try
                End If

                If IsNothing(dc.selectedDIRow) Then
                    Throw New Exception("Una dirección no fue seleccionada.")

                Else
                    sepOficinas = oLoans.spDireccionesTable.NewspDireccionesRow
                    sepOficinas.ItemArray = dc.selectedDIRow.ItemArray

                End If
            End If

            ' Province and city come from the branch address row; the country comes from the
            ' installation row, like the other country placeholders.
            findit.Execute(FindText:="oficinaCiudad", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=sepOficinas.Ciudad)
            findit.Execute(FindText:="oficinaProvincia", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=sepOficinas.Provincia)
            findit.Execute(FindText:="oficinaPais", MatchCase:=True, MatchWholeWord:=True, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, Forward:=True, Wrap:=wordWrap.wdFindContinue, Replace:=coreTypes.WdReplace.wdReplaceAll, ReplaceWith:=Me.oLoans.spInstalacionRow.EmpresaPais)


            Me.PTent.Activate()
            Me.PTent.Refresh()

            ' Drops this method's reference to the Find object before the document is saved and
            ' handed off.
            findit = Nothing

            If developingMachine Then debugg.handleMessage("Block ...95", "createContratoTitular", developingMachine, developingMachine)
            If developingMachine Then debugg.handleMessage("Block ...100", "createContratoTitular", developingMachine, developingMachine)


            ' Saving before the print choice means the file under Contratos holds the filled
            ' contract in both branches.
            oLoans.oDoc.Save()

            Dim sendToPrinter As Boolean = False

            ' The stored parameter decides between printing straight away, with Word closed
            ' afterwards without another save, and showing the document for editing.
            sendToPrinter = CBool(oLoans.downloadParametro(Parametros.imprimirRecibosPorDefecto, sendToPrinter))
            If sendToPrinter Then
                oLoans.oDoc.PrintOut()
                oLoans.oDoc.Close(False)
                oLoans.oWord.Quit(False)

                Me.PTent.Activate()
                Me.PTent.Refresh()
            Else
                ' Restores the settings turned off for speed, makes Word visible and brings it
                ' forward so the user can review the contract.
                oLoans.oWord.Options.CheckSpellingAsYouType = True
                oLoans.oWord.ScreenUpdating = True
                oLoans.oWord.Visible = True
                oLoans.oWord.WindowState = WdWindowState.wdWindowStateNormal
                oLoans.oWord.Activate()
                ' Releases this process's reference to the Word instance and leaves Word running
                ' under the user's control.
                If IsComObject(oLoans.oWord) Then ReleaseComObject(oLoans.oWord)

            End If

            If developingMachine Then debugg.handleMessage("Block ...110", "createContratoTitular", developingMachine, developingMachine)


            PTent.statusText.Text = "El contrato de aporte " & Me.curCuentaRow.CuentaID & " ha sido procesado satisfactoriamente."
            debugg.handleMessage(PTent.statusText.Text)
        Catch ex As Exception
            ' Any failure is logged and shown. The document is closed without saving and Word is
            ' quit only if the flags show they were opened.
            debugg.debugLog(ex, True, Nothing)
            debugg.handleMessage(ex.Message)
            If docOpened Then oLoans.oDoc.Close(False)
            If wordopened Then oLoans.oWord.Quit(False)
        Finally
            ' Each cleanup step has its own Try, so a failure while restoring the culture or the
            ' host form's state is logged and does not stop the rest of Finally.
            Try
                Threading.Thread.CurrentThread.CurrentCulture = prevCulture
                PTent.creatingInforme = False
                PTent.switchStatus(False)
            Catch err As Exception
                debugg.debugLog(err, displayMessages, Nothing)
            End Try
            Try
                ' Forces a collection so that released COM wrappers for Word are finalized
                ' promptly instead of lingering.
                GC.Collect()
            Catch err As Exception
                debugg.debugLog(err, displayMessages, Nothing)
            End Try
        End Try


    End Sub

#End Region


End Class
