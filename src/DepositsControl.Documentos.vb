' Handles the account list's menu and toolbar commands: starting contract generation for the
' holder or a financial certificate, adding and opening digital document copies, updating or
' creating a passbook, freezing an account, and reloading the list by account state. Most commands
' turn the focused list item's text into a row of curCuentasTable via FindByCuentaID and keep it
' in the shared curCuentaRow field before passing its values to oLoans, a Comprobante sent to a
' Trans, or a dialog owned by PTent. Most handlers send exceptions to debugLog.
Imports CoreBase
Imports CoreDB.CuentasDS
Imports coreTypes
Imports Debug.debugg
Imports Config.curConf
Imports DocPortes
Imports ProBase
Imports loanBase
Imports PresTion

Partial Public Class DepositsControl
    Inherits System.Windows.Forms.UserControl



    Private Sub CrearContratoDeTitularToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CrearContratoDeTitularToolStripMenuItem.Click
        Try

            ' The separate thread hands the contract to the window's thread (PTent.Invoke), because
            ' the contract code updates the status bar and opens dialogs, which only that thread
            ' may do. The field keeps only the most recent thread.
            createContratoTitularThread = New Threading.Thread(Sub() PTent.Invoke(New MethodInvoker(AddressOf _
            createContratoTitular)))

            ' Start returns at once, so this click handler finishes before the contract code runs;
            ' the worker then waits inside Invoke until the window's thread has run
            ' createContratoTitular.
            createContratoTitularThread.Start()

        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub AgregarCopiaDeDocumentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarCopiaDeDocumentoToolStripMenuItem.Click
        Try
            ' The four-argument handleMessage calls trace entry, branch and exit, tagged with the
            ' handler name; both flags come from Config.curConf.developingMachine.
            handleMessage("Entered a AgregarCopiaDeDocumento", "AgregarCopiaDeDocumento", Config.curConf.developingMachine, Config.curConf.developingMachine)

            ' Any count other than one, including zero, takes the Else branch.
            If ListCuentas.SelectedItems.Count = 1 Then

                handleMessage("Entered ListTransacciones.SelectedItems.Count = 1", "AgregarCopiaDeDocumento", Config.curConf.developingMachine, Config.curConf.developingMachine)
                ' The focused item's text is used as the CuentaID key; if no row matches,
                ' FindByCuentaID returns Nothing and the member access below throws, which the
                ' Catch logs.
                curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)

                ' Stores the copy as DigitalFilesTypes.copiaDePoliza, linked to the account's
                ' holder, the current employee and the account.
                oLoans.cargarDigitalCopiaDeDocumento(curCuentaRow.TituladoID, DigitalFilesTypes.copiaDePoliza, _
                                                     oConfig.curEmpleadoID, curCuentaRow.CuentaID)
                handleMessage("Copia de documento ha sido agregado satisfactoriamente.")

            Else
                handleMessage("Entered ListTransacciones.SelectedItems.Count > 1", "AgregarCopiaDeDocumento", Config.curConf.developingMachine, Config.curConf.developingMachine)
                handleMessage("No se puede seleccionar más de una cuenta para agregar copia de documento.")
            End If
            handleMessage("Ended AgregarCopiaDeDocumento", "AgregarCopiaDeDocumento", Config.curConf.developingMachine, Config.curConf.developingMachine)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub VerCopiasDeDocumentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerCopiasDeDocumentosToolStripMenuItem.Click
        Try
            handleMessage("Entered a VerCopiasDeDocumentos", "VerCopiasDeDocumentos", Config.curConf.developingMachine, Config.curConf.developingMachine)

            If ListCuentas.SelectedItems.Count = 1 Then
                handleMessage("ListCuentas.SelectedItems.Count = 1", "VerCopiasDeDocumentos", Config.curConf.developingMachine, Config.curConf.developingMachine)
                curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)
                handleMessage("curCuentaRow " + ListCuentas.FocusedItem.Text, "VerCopiasDeDocumentos", Config.curConf.developingMachine, Config.curConf.developingMachine)

                ' The second argument is built as holder name, backslash, account ID; a holder
                ' named NAME with account 1205 gives "NAME\1205". The file type matches the one
                ' used when adding copies, so copies added above are the ones fetched here.
                oLoans.descargarDigitalCopia(curCuentaRow.CuentaID, oLoans.spClientesTA.spClienteRetrieveNombre _
                    (curCuentaRow.TituladoID) & "\" & curCuentaRow.CuentaID, DigitalFilesTypes.copiaDePoliza)
            Else
                handleMessage("No se puede seleccionar más de una cuenta para revisar copias de documentos.")
            End If
            handleMessage("Ended a VerCopiasDeDocumentos", "VerCopiasDeDocumentos", Config.curConf.developingMachine, Config.curConf.developingMachine)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ActualizarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActualizarToolStripMenuItem.Click
        Try
            Dim ocompro As New Comprobante(oConfig)
            Dim oTrans As Trans = Nothing
            Dim mensaje As String = Nothing

            ' No selection check here; with nothing focused, FocusedItem is Nothing and the
            ' exception goes to debugLog.
            curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)

            ' Reads the account's passbooks with state 1; an empty result is reported below as
            ' having no current passbook, and otherwise only the first row is used.
            oLoans.spLibretasTable = oLoans.spLibretasTA.spLibretasCuentaIDEstado(curCuentaRow.CuentaID, 1)

            If oLoans.spLibretasTable.Count = 0 Then
                mensaje = "No se encuentra libreta corriente para la cuenta" & curCuentaRow.CuentaID & ".  Esta opción solamente se puede" & _
                            " utilizar si ya existe una libreta corriente."
                MsgBox(mensaje, MsgBoxStyle.Critical, "Actualizar Libreta")
                Exit Sub

            End If
            oLoans.spLibretaRow = oLoans.spLibretasTable(0)

            ' The voucher is filled only from the passbook's most recent transaction: its number,
            ' amount, date, type, balance and employee.
            With ocompro
                .CuentaID = curCuentaRow.CuentaID
                .curMoneda = curCuentaRow.MonedaCulture
                .transNumber = oLoans.spLibretaRow.TransReciente
                .inMontoTrans = oLoans.spLibretaRow.MontoReciente
                ' The date becomes text in the current culture's short date format.
                .fechaCorta = oLoans.spLibretaRow.FechaTransReciente.ToShortDateString
                ' Only remesaParaDebitoProgramado counts as a withdrawal; every other transaction
                ' type sets esRetiro to False.
                If oLoans.spLibretaRow.TipoDeTransReciente = tipoDeTransaccion.remesaParaDebitoProgramado Then
                    .esRetiro = True
                Else
                    .esRetiro = False
                End If
                .inBalance = oLoans.spLibretaRow.SaldoReciente
                .empleadoID = oLoans.spLibretaRow.EmpleadoIDReciente
            End With
            oTrans = New Trans(PTent)
            oTrans.procesarMicroLibreta(ocompro)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CrearNuevaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CrearNuevaToolStripMenuItem.Click
        Try
            Dim ocompro As New Comprobante(oConfig)
            Dim oTrans As Trans = Nothing
            Dim mensaje As String = Nothing

            curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)
            With ocompro
                .CuentaID = curCuentaRow.CuentaID
                .curMoneda = curCuentaRow.MonedaCulture
                ' Unlike the update path, no transaction data is set; the voucher carries only the
                ' account, its currency and the company name for crearMicroLibreta.
                .solamenteImprimirLibreta = True
                .elTipoMoneda = Config.curConf.getMonedaFromCultureInfo(curCuentaRow.MonedaCulture, 0)
                .Empresa = oLoans.downloadParametro(Parametros.NombreDeEmpresa, "Cooperativa")
            End With
            oTrans = New Trans(PTent)
            oTrans.crearMicroLibreta(ocompro)


        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ContratoCertificadoFinancieroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContratoCertificadoFinancieroToolStripMenuItem.Click
        Try

            ' Same pattern as the holder contract, running
            ' createContratoTitularCertificadoFinanciero on the window's thread; the field is
            ' overwritten, so it holds whichever contract thread started last.
            createContratoTitularThread = New Threading.Thread(Sub() PTent.Invoke(New MethodInvoker(AddressOf _
            createContratoTitularCertificadoFinanciero)))

            createContratoTitularThread.Start()

        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CongelarCuentaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CongelarCuentaToolStripMenuItem1.Click
        Try
            ' The dialog receives the focused item's account ID text and the shared oLoans;
            ' ShowDialog blocks this handler until the dialog closes.
            Dim frmFrizar As New frmFrizarCuenta(oConfig, ListCuentas.FocusedItem.Text, oLoans)
            frmFrizar.Owner = PTent
            frmFrizar.StartPosition = FormStartPosition.CenterScreen
            frmFrizar.ShowDialog()

        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so no event in this file reaches it.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub CongeladasToolStrip_Click(sender As Object, e As EventArgs) Handles CongeladasToolStrip.Click
        Try
            ' Reloads the list with only frozen accounts, filtering by state; the last argument is
            ' passed as 0 by every filter button. Exceptions are dropped without a message or log
            ' entry.
            loadCuentas(estadoDeCuenta.Congeladas, apartaciones.Estado, 0)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub EnAperturaToolStripButton1_Click(sender As Object, e As EventArgs) Handles EnAperturaToolStripButton1.Click
        Try
            ' Same state filter, for accounts still being opened.
            loadCuentas(estadoDeCuenta.EnApertura, apartaciones.Estado, 0)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub CuentasCerradasToolStripButton1_Click(sender As Object, e As EventArgs) Handles CuentasCerradas.Click
        Try
            ' Same state filter, for closed accounts.
            loadCuentas(estadoDeCuenta.Cerradas, apartaciones.Estado, 0)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub TodoConToolStripB_Click(sender As Object, e As EventArgs) Handles TodoConToolStripB.Click
        Try
            ' apartaciones.todas requests every account; the filter value is not used.
            loadCuentas(Nothing, apartaciones.todas, 0)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub SuspendidasToolStripButton_Click(sender As Object, e As EventArgs) Handles SuspendidasToolStripButton.Click
        Try
            ' Same state filter, for suspended accounts.
            loadCuentas(estadoDeCuenta.Suspendidas, apartaciones.Estado, 0)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListCuentas_MouseEnter(sender As Object, e As EventArgs) Handles ListCuentas.MouseEnter
        Try
            ' Gives the list focus whenever the pointer enters it; failures here are shown through
            ' handleMessage instead of being logged.
            ListCuentas.Focus()
        Catch ex As Exception
            handleMessage(ex.Message)
        End Try
    End Sub

End Class
