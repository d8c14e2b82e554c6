' Handles choosing the first and second guarantor for the loan being built, plus the handlers for
' guarantee management, act type, default recalculation, notary choice and a few focus events. A
' guarantor comes either from the frmItemList dialog or from a row passed in. It is then checked
' against the maximum-loans parameter and against the borrower, given a solicitud number, and
' required to have a principal ID card before its guarantees are loaded. The handlers share state
' through PTent.aContract and the flags progLoaded, prestamoComenzado and isGaranteSelected.
' Failed selections call suspenderPrestamo, then log and rethrow so the caller's flow stops.
Imports CoreDB
Imports coreTypes
Imports CoreBase
Imports CoreTech
Imports ProBase
Imports DocPortes
Imports Debug
Imports Config

Partial Public Class LoanControl
    Inherits coreCredits

#Region "Garantía"

    ''' <summary>
    ''' Picks the first guarantor, stores it in aContract.curGaranteRow and fills
    ''' garantiaListGarante with its guarantees. Every failure path ends in an exception that the
    ''' Catch logs and rethrows. This includes cancelling, exceeding the loan cap and declining to
    ''' continue without a principal ID. A borrower and guarantor that are the same client also end
    ''' this way.
    ''' </summary>
    Private Sub elegirGarante(Optional ByVal garanteRow As ClientesDS.spClientesRow = Nothing)
        Try
            ' The form is built on both paths because the code below reads individualID,
            ' curClienteRow and individualName from it, whichever way the guarantor was supplied.
            Dim individualfrm As New frmItemList(CType(PTent.oLoans, dataManager).coreDataCopy, oConfig, loadingOption.regularLoad)
            ' maxLoans is read from the cantidadPrestamosMaximos parameter. A value of zero or
            ' less skips the active-loan cap check entirely.
            Dim maxLoans As Integer = 0
            Dim warningMessage As String = Nothing

            ' Inicio de Parámetros:
            ' ---------------------------------------------------------------------------
            maxLoans = CType(PTent.oLoans.spParametrosTA.spParametroID(CShort(Parametros.cantidadPrestamosMaximos)), Integer)

            GarantiaGaranteBox.Enabled = True
            ' With no row passed, the user picks a client in the modal list dialog. Otherwise the
            ' passed row stands in for that choice.
            If IsNothing(garanteRow) Then
                individualfrm.Owner = PTent
                individualfrm.ShowDialog()
                ' A cancelled pick suspends the loan before throwing, so the loan is not left
                ' half-built with no guarantor.
                If individualfrm.operacionCancelada = True Then
                    suspenderPrestamo()
                    Throw New Exception("La operación ha sido cancelada.")
                End If
            Else
                ' These are the same three members the dialog fills, so the rest of the method
                ' treats both entry paths the same way.
                individualfrm.individualID = CType(garanteRow.ClienteID, String)
                individualfrm.curClienteRow = garanteRow
                individualfrm.individualName = garanteRow.Nombres + " " + garanteRow.Apellidos
            End If

            ' In VB a String compared to Nothing with = is also true for an empty string. If no
            ' client was chosen and the dialog was not cancelled, the whole body is skipped and
            ' nothing changes.
            If Not individualfrm.individualID = Nothing Then
                If maxLoans > 0 Then
                    ' Counts the client's loans in the four stages passed. With a cap of 3 and 3
                    ' loans counted, 3 >= 3 blocks the guarantor. With 2 counted, it passes.
                    If PTent.oLoans.spPrestamosTA.spPrestamosCountClienteIDEtapas(CType(individualfrm.individualID, Integer), CType(etapasDePrestamo.CreditoIniciado, Byte), CType(etapasDePrestamo.ReadyToApproveCredit, Byte), CType(etapasDePrestamo.CreditSuspended, Byte), CType(Etapas.cancelado, Byte)) >= maxLoans Then

                        suspenderPrestamo()

                        ' The same text is shown in a critical box and thrown, so the Catch logs
                        ' it a second time.
                        warningMessage = individualfrm.individualName + " ya tiene el máximo de Préstamos activos que se pueden otorgar.  Para otorgarlo debe retirar o saldar los pendientes, o puede cambiar la opción para aumentar la cantidad de Préstamos máximos."
                        MsgBox(warningMessage, MsgBoxStyle.Critical)
                        Throw New Exception(warningMessage)
                    End If
                End If


                ' The borrower and guarantor are compared by ClienteID. This rejection throws
                ' without calling suspenderPrestamo, unlike the other failure paths.
                If PTent.aContract.PrestamoRow.ClienteID = individualfrm.curClienteRow.ClienteID Then
                    Throw New Exception("El " + curConf.curConsumidor + " y el garante no pueden ser la misma persona.  Debe elegir otro cliente para ser co-deudor.  Evite añadir número de solicitud para el co-deudor si desea hacer un Préstamo con un solo cliente.")
                End If


                ' A solicitud number is only assigned while the solicitud row's guarantor column
                ' is null, so choosing a guarantor again does not consume a new number.
                If PTent.aContract.SolicitudRow.IsSolicitudGaranteNull = True Then
                    ' autoSolicitud is reset to False before the parameter read, and that False is
                    ' what gets passed to downloadParametro as its second argument.
                    autoSolicitud = False
                    autoSolicitud = CType(PTent.oLoans.downloadParametro(Parametros.autoSolicitud, autoSolicitud), Boolean)

                    If autoSolicitud = True Then
                        ' Draws the next number from the garanteSolicitud index and formats it
                        ' with autoSolicitudFormat. Without auto numbering the text "NA" is stored
                        ' instead.
                        autoSolicitudNumber = PTent.oLoans.processIndex(indexesID.garanteSolicitud, PTent.oConfig.curEmpleadoID, 1, 2)
                        PTent.aContract.GaranteSolicitud = Format(autoSolicitudNumber, curConf.autoSolicitudFormat)

                    Else
                        PTent.aContract.GaranteSolicitud = "NA"
                    End If
                End If


                ' aqui limpiamos las garantías 
                ' para luego integrar las garantías activadas
                ' y las desactivadas:
                garantiaListGarante.Items.Clear()
                ' The guarantor row is stored before the ID card lookups, which read the guarantor
                ' back through aContract.GaranteRow.
                PTent.aContract.curGaranteRow = individualfrm.curClienteRow

                ' An empty or Nothing result means the client has no card marked principal.
                Dim IDPrincipal As String = PTent.oLoans.spIDCardsTA.spIDCardPrimaria(PTent.aContract.GaranteRow.ClienteID, CType(Entidades.Clientes, Byte), CType(0, Byte))

                If IDPrincipal = Nothing Then
                    ' With exactly one card on file, that card is promoted to Principal and saved
                    ' automatically. With zero or several cards, the user is told and the ID card
                    ' dialog opens so they can fix it by hand.
                    If PTent.oLoans.spIDCardsTA.spIDCardsEntidadIDCount(PTent.aContract.GaranteRow.ClienteID, CType(Entidades.Clientes, Byte)) = 1 Then
                        PTent.oLoans.spIDCardRow = PTent.oLoans.spIDCardsTA.spIDCardsEntidad(PTent.aContract.GaranteRow.ClienteID, 1)(0)
                        PTent.oLoans.spIDCardRow.Estado = CType(estadosDeIDCard.Principal, Byte)
                        PTent.oLoans.spIDCardsTA.Update(PTent.oLoans.spIDCardRow)
                    Else
                        debugg.handleMessage(PTent.aContract.GaranteRow.Nombres + " " + PTent.aContract.GaranteRow.Apellidos + " no tiene identificación principal.  Revise sus identificaciones para agregar o modificar una identificación y cambiarle el estado a ""Principal"" luego de exponer el menú con el botón derecho sobre la identificación correspondiente.")
                        Dim IDCardsForm As New frmIDCards(PTent, PTent.aContract.GaranteRow.ClienteID, PTent.oConfig.curEmpleadoID, Entidades.Clientes, PTent.aContract.GaranteRow.Nombres + " " + PTent.aContract.GaranteRow.Apellidos)
                        IDCardsForm.Owner = PTent
                        IDCardsForm.ShowDialog()
                    End If
                End If

                ' The lookup is repeated because the auto-promotion or the dialog above may have
                ' changed which card is principal.
                IDPrincipal = PTent.oLoans.spIDCardsTA.spIDCardPrimaria(PTent.aContract.GaranteRow.ClienteID, CType(Entidades.Clientes, Byte), CType(0, Byte))
                If IDPrincipal = Nothing Then
                    ' Answering Yes continues with only the client captions refreshed.
                    ' isGaranteSelected stays unchanged and fillGarantia is not called, so the
                    ' guarantor list stays empty. Answering No suspends the loan and throws.
                    If MsgBox("Una identificación principal no se ha elegido. No le recomendamos que siga con la gestión del Préstamo, muy especialmetne si piensa automatizar un Préstamo de Préstamos.  Puede cambiar cualquier identificación del cliente  en la ventana de manejar identificaciones con sólo cambiarle el estado en el menú de acceso.  Si desea continuar con la gestión del Préstamo sin identificación principal elija Sí, de lo contrario elija No.", MsgBoxStyle.YesNo, "Identificación Principal") = MsgBoxResult.Yes Then
                        GarantiaClienteBox.Text = "Garantías de: " + PTent.aContract.ClienteRow.Nombres + " " + PTent.aContract.ClienteRow.Apellidos
                        prestamoBox.Text = curConf.curConsumidor + ": " + PTent.aContract.ClienteRow.Nombres + " " + PTent.aContract.ClienteRow.Apellidos
                    Else
                        suspenderPrestamo()
                        Throw New Exception("La operación ha sido cancelada por falta de identificación Principal para " + PTent.aContract.GaranteRow.Nombres + " " + PTent.aContract.GaranteRow.Apellidos)
                    End If
                Else
                    ' Only this branch marks a guarantor as selected, which is what lets the
                    ' guarantee menu open the guarantor profile. It then loads that client's
                    ' guarantees into the cleared list.
                    GarantiaGaranteBox.Text = "Bienes en garantía de: " + PTent.aContract.GaranteRow.Nombres + " " + PTent.aContract.GaranteRow.Apellidos + " ID Principal: " + IDPrincipal
                    isGaranteSelected = True
                    fillGarantia(PTent.aContract.GaranteRow.ClienteID, garantiaListGarante, True, True)
                End If
            End If
        Catch ex As Exception
            ' Logging here and rethrowing means callers must handle the exception themselves. It
            ' has already been recorded once by this method.
            debugg.debugLog(ex, curConf.displayMessages)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors elegirGarante for the second guarantor. It stores the client in curSegundoGaranteRow
    ''' and GaranteSegundoSolicitud and reads it back through GaranteSegundoRow. It checks the loan
    ''' cap twice, once as borrower and once as guarantor, and passes 250 as the third stage value
    ''' in both counts.
    ''' </summary>
    Private Sub elegirSegundoGarante(Optional ByVal garanteRow As ClientesDS.spClientesRow = Nothing)
        Try
            Dim individualfrm As New frmItemList(CType(PTent.oLoans, dataManager).coreDataCopy, oConfig, loadingOption.regularLoad)
            Dim maxLoans As Integer = 0
            Dim warningMessage As String = Nothing

            ' Inicio de Parámetros:
            ' ---------------------------------------------------------------------------
            maxLoans = CType(PTent.oLoans.spParametrosTA.spParametroID(CShort(Parametros.cantidadPrestamosMaximos)), Integer)

            GarantiaGaranteBox.Enabled = True
            If IsNothing(garanteRow) Then
                individualfrm.Owner = PTent
                individualfrm.ShowDialog()
                If individualfrm.operacionCancelada = True Then
                    suspenderPrestamo()
                    Throw New Exception("La operación ha sido cancelada.")
                End If
            Else
                individualfrm.individualID = CType(garanteRow.ClienteID, String)
                individualfrm.curClienteRow = garanteRow
                individualfrm.individualName = garanteRow.Nombres + " " + garanteRow.Apellidos
            End If

            If Not individualfrm.individualID = Nothing Then
                If maxLoans > 0 Then
                    ' The warning is built once because both cap checks below show and throw the
                    ' same message.
                    warningMessage = individualfrm.individualName + " ya tiene el máximo de Préstamos activos que se pueden otorgar.  Para otorgarlo debe retirar o saldar los pendientes, o puede cambiar la opción para aumentar la cantidad de Préstamos máximos."

                    ' First cap test: loans where this client is the borrower, in the stages
                    ' passed.
                    If PTent.oLoans.spPrestamosTA.spPrestamosCountClienteIDEtapas(CType(individualfrm.individualID, Integer), CType(etapasDePrestamo.CreditoIniciado, Byte), CType(etapasDePrestamo.ReadyToApproveCredit, Byte), CByte(250), CType(Etapas.cancelado, Byte)) >= maxLoans Then

                        suspenderPrestamo()

                        MsgBox(warningMessage, MsgBoxStyle.Critical)
                        Throw New Exception(warningMessage)
                    End If

                    ' Second cap test: loans where this client is the guarantor, counted
                    ' separately. With a cap of 3, two loans as borrower and two as guarantor pass
                    ' both tests.
                    If PTent.oLoans.spPrestamosTA.spPrestamosCountGaranteIDEtapas(CType(individualfrm.individualID, Integer), CType(etapasDePrestamo.CreditoIniciado, Byte), CType(etapasDePrestamo.ReadyToApproveCredit, Byte), CByte(250), CType(Etapas.cancelado, Byte)) >= maxLoans Then

                        suspenderPrestamo()

                        MsgBox(warningMessage, MsgBoxStyle.Critical)
                        Throw New Exception(warningMessage)
                    End If
                End If


                If PTent.aContract.PrestamoRow.ClienteID = individualfrm.curClienteRow.ClienteID Then
                    Throw New Exception("El " + curConf.curConsumidor + " y el garante no pueden ser la misma persona.  Debe elegir otro cliente para ser co-deudor.  Evite añadir número de solicitud para el co-deudor si desea hacer un Préstamo con un solo cliente.")
                End If

                ' Here the number is assigned only while the solicitud row's Transaccion column is
                ' null.
                If PTent.aContract.SolicitudRow.IsTransaccionNull = True Then
                    autoSolicitud = False
                    autoSolicitud = CType(PTent.oLoans.downloadParametro(Parametros.autoSolicitud, autoSolicitud), Boolean)

                    If autoSolicitud = True Then
                        autoSolicitudNumber = PTent.oLoans.processIndex(indexesID.garanteSolicitud, PTent.oConfig.curEmpleadoID, 1, 2)
                        PTent.aContract.GaranteSegundoSolicitud = Format(autoSolicitudNumber, curConf.autoSolicitudFormat)
                    Else
                        PTent.aContract.GaranteSegundoSolicitud = "NA"
                    End If
                End If

                ' aqui limpiamos las garantías 
                ' para luego integrar las garantías activadas
                ' y las desactivadas:
                garantiaListGarante.Items.Clear()
                ' The list cleared just above is garantiaListGarante, which this method shares
                ' with elegirGarante. Whichever method runs last decides its contents.
                PTent.aContract.curSegundoGaranteRow = individualfrm.curClienteRow

                Dim IDPrincipal As String = PTent.oLoans.spIDCardsTA.spIDCardPrimaria(PTent.aContract.GaranteSegundoRow.ClienteID, CType(Entidades.Clientes, Byte), CType(0, Byte))

                If IDPrincipal = Nothing Then
                    If PTent.oLoans.spIDCardsTA.spIDCardsEntidadIDCount(PTent.aContract.GaranteSegundoRow.ClienteID, CType(Entidades.Clientes, Byte)) = 1 Then
                        PTent.oLoans.spIDCardRow = PTent.oLoans.spIDCardsTA.spIDCardsEntidad(PTent.aContract.GaranteSegundoRow.ClienteID, 1)(0)
                        PTent.oLoans.spIDCardRow.Estado = CType(estadosDeIDCard.Principal, Byte)
                        PTent.oLoans.spIDCardsTA.Update(PTent.oLoans.spIDCardRow)
                    Else
                        debugg.handleMessage(PTent.aContract.GaranteSegundoRow.Nombres + " " + PTent.aContract.GaranteSegundoRow.Apellidos + " no tiene identificación principal.  Revise sus identificaciones para agregar o modificar una identificación y cambiarle el estado a ""Principal"" luego de exponer el menú con el botón derecho sobre la identificación correspondiente.")
                        Dim IDCardsForm As New frmIDCards(PTent, PTent.aContract.GaranteSegundoRow.ClienteID, PTent.oConfig.curEmpleadoID, Entidades.Clientes, PTent.aContract.GaranteSegundoRow.Nombres + " " + PTent.aContract.GaranteSegundoRow.Apellidos)
                        IDCardsForm.Owner = PTent
                        IDCardsForm.ShowDialog()
                    End If
                End If

                ' The lookup is repeated after the possible auto-promotion or dialog, as in
                ' elegirGarante.
                IDPrincipal = PTent.oLoans.spIDCardsTA.spIDCardPrimaria(PTent.aContract.GaranteSegundoRow.ClienteID, CType(Entidades.Clientes, Byte), CType(0, Byte))
                If IDPrincipal = Nothing Then
                    If MsgBox("Una identificación principal no se ha elegido. No le recomendamos que siga con la gestión del Préstamo, muy especialmetne si piensa automatizar un Préstamo de Préstamos.  Puede cambiar cualquier identificación del cliente  en la ventana de manejar identificaciones con sólo cambiarle el estado en el menú de acceso.  Si desea continuar con la gestión del Préstamo sin identificación principal elija Sí, de lo contrario, si desea comenzar de nuevo para asignar una identficación Principal elija No.", MsgBoxStyle.YesNo, "Identificación Principal") = MsgBoxResult.Yes Then
                        GarantiaClienteBox.Text = "Garantías de: " + PTent.aContract.ClienteRow.Nombres + " " + PTent.aContract.ClienteRow.Apellidos
                        prestamoBox.Text = curConf.curConsumidor + ": " + PTent.aContract.ClienteRow.Nombres + " " + PTent.aContract.ClienteRow.Apellidos
                    Else
                        suspenderPrestamo()
                        Throw New Exception("La operación ha sido cancelada por falta de identificación Principal para " + PTent.aContract.GaranteSegundoRow.Nombres + " " + PTent.aContract.GaranteSegundoRow.Apellidos)
                    End If
                Else
                    GarantiaGaranteBox.Text = "Bienes en garantía de: " + PTent.aContract.GaranteSegundoRow.Nombres + " " + PTent.aContract.GaranteSegundoRow.Apellidos + " ID Principal: " + IDPrincipal
                    isGaranteSelected = True
                    ' Loads the second guarantor's guarantees into the shared guarantor list and
                    ' sets the same isGaranteSelected flag.
                    fillGarantia(PTent.aContract.GaranteSegundoRow.ClienteID, garantiaListGarante, True, True)
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens the guarantee profile dialog for whichever list has focus. It does nothing until a
    ''' loan has been started.
    ''' </summary>
    Private Sub ManejarGarantíaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManejarGarantíaToolStripMenuItem.Click
        Dim garantiaFrm As frmGarantiaPro = Nothing
        Try
            If prestamoComenzado = False Then
                Exit Sub
            End If

            ' Focus decides the profile. garantiaList opens the product profile, which needs an
            ' activated client. garantiaListGarante opens the guarantor profile, which needs
            ' isGaranteSelected.
            If garantiaList.Focused Then
                ' Producto
                If PTent.aContract.isClienteActivated = True Then
                    garantiaFrm = New frmGarantiaPro(PTent.aContract.PrestamoRow, PTent, tipoDePerfil.producto)
                    garantiaFrm.Owner = PTent
                    garantiaFrm.ShowDialog()

                    ' After the modal dialog closes, its table is kept and the borrower's list is
                    ' reloaded from PrestamoRow.ClienteID.
                    curClienteGarantiasTable = garantiaFrm.curGarantiasTable
                    fillGarantia(PTent.aContract.PrestamoRow.ClienteID, garantiaList, False)
                End If
            ElseIf garantiaListGarante.Focused Then
                If isGaranteSelected = True Then

                    garantiaFrm = New frmGarantiaPro(PTent.aContract.PrestamoRow, PTent, tipoDePerfil.garante)
                    garantiaFrm.Owner = PTent
                    garantiaFrm.ShowDialog()

                    curGaranteGarantiasTable = garantiaFrm.curGarantiasTable
                    ' The guarantor list is reloaded from PrestamoRow.GaranteID rather than from
                    ' the guarantor row stored in aContract.
                    fillGarantia(PTent.aContract.PrestamoRow.GaranteID, garantiaListGarante, True)
                End If
            End If

        Catch ex As Exception
            ' Errors are only logged here and not rethrown, so a failed dialog leaves the form
            ' usable.
            debugg.debugLog(ex)
        Finally
            Try
                ' The Finally destroys the dialog when the loan is started and either flag is set.
                ' Its own Try keeps a failure in destroy from escaping the handler.
                If prestamoComenzado And (isGaranteSelected Or PTent.aContract.isClienteActivated) = True Then
                    garantiaFrm.destroy()
                End If
            Catch exn As Exception
                debugg.debugLog(exn, curConf.displayMessages)
            End Try
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Maps the act type index to curActoString and enables the notary and witness combos. It loads
    ''' candidates for the branch selected in cbxSucursal. TipoDeActo is written only when a loan is
    ''' started, but the UI changes happen either way.
    ''' </summary>
    Private Sub cbxTipoActo_DropDownClosed(sender As Object, e As System.EventArgs) Handles cbxTipoActo.DropDownClosed
        Try
            If progLoaded = True Then
                If prestamoComenzado Then
                    ' A SelectedIndex of -1 cannot convert through CByte. The resulting exception
                    ' goes to the Catch and is logged.
                    PTent.aContract.PrestamoRow.TipoDeActo = CByte(cbxTipoActo.SelectedIndex)
                Else
                    debugg.handleMessage("Un Préstamo no ha sido comenzado.  Para editar un patrón de actos dele a la izquierda al enlace: Actos.")
                End If


                ' Indices 0 and 1 clear NotarioID on a started loan. Indices 2 to 5 enable the
                ' notary and load notaries, and 3 to 5 also load witnesses. Index 6 disables all
                ' three combos. For example, picking index 2 gives "Acto Notarial" with the notary
                ' enabled only.
                If cbxTipoActo.SelectedIndex = 0 Then
                    curActoString = "Contrato De Préstamo"
                    cbxNotario.Enabled = False
                    cbxTestigoPrimero.Enabled = False
                    cbxTestigoSegundo.Enabled = False

                    If prestamoComenzado = True Then
                        PTent.aContract.PrestamoRow.SetNotarioIDNull()
                    End If


                ElseIf cbxTipoActo.SelectedIndex = 1 Then
                    curActoString = "Contrato Con Testigos"
                    cbxNotario.Enabled = False
                    cbxTestigoPrimero.Enabled = True
                    cbxTestigoSegundo.Enabled = True
                    ' SelectedItem is typed Object, so .SucursalID is resolved late-bound at run
                    ' time. The same applies to each loader call below.
                    testigosLoad(cbxSucursal.SelectedItem.SucursalID)

                    If prestamoComenzado = True Then
                        PTent.aContract.PrestamoRow.SetNotarioIDNull()
                    End If
                ElseIf cbxTipoActo.SelectedIndex = 2 Then
                    curActoString = "Acto Notarial"
                    cbxNotario.Enabled = True

                    ' Notary and witness loads run only for the indices that enable those combos,
                    ' so a disabled combo keeps whatever it last held.
                    notarioLoad(cbxSucursal.SelectedItem.SucursalID)

                    cbxTestigoPrimero.Enabled = False
                    cbxTestigoSegundo.Enabled = False

                ElseIf cbxTipoActo.SelectedIndex = 3 Then
                    curActoString = "Pagaré Notarial"
                    cbxNotario.Enabled = True
                    cbxTestigoPrimero.Enabled = True
                    cbxTestigoSegundo.Enabled = True
                    notarioLoad(cbxSucursal.SelectedItem.SucursalID)
                    testigosLoad(cbxSucursal.SelectedItem.SucursalID)


                ElseIf cbxTipoActo.SelectedIndex = 4 Then
                    curActoString = "Acto Hipotecario"
                    cbxNotario.Enabled = True
                    cbxTestigoPrimero.Enabled = True
                    cbxTestigoSegundo.Enabled = True

                    notarioLoad(cbxSucursal.SelectedItem.SucursalID)
                    testigosLoad(cbxSucursal.SelectedItem.SucursalID)

                ElseIf cbxTipoActo.SelectedIndex = 5 Then
                    curActoString = "Acto Prendario"
                    cbxNotario.Enabled = True
                    cbxTestigoPrimero.Enabled = True
                    cbxTestigoSegundo.Enabled = True

                    notarioLoad(cbxSucursal.SelectedItem.SucursalID)
                    testigosLoad(cbxSucursal.SelectedItem.SucursalID)

                ElseIf cbxTipoActo.SelectedIndex = 6 Then
                    ' Unlike indices 0 and 1, this branch does not clear NotarioID.
                    curActoString = "Pagaré Simple"
                    cbxNotario.Enabled = False
                    cbxTestigoPrimero.Enabled = False
                    cbxTestigoSegundo.Enabled = False
                End If


            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the loan terms when the default option closes. This only happens for a started
    ''' loan with both installments and interest filled in.
    ''' </summary>
    Private Sub cbxIncurrimiento_DropDownClosed(sender As Object, e As System.EventArgs) Handles cbxIncurrimiento.DropDownClosed
        Dim cuotas As Integer = 0, intereses As Decimal = 0D

        Try
            If progLoaded = True Then
                If prestamoComenzado = True Then
                    If txtCuotas.Text <> Nothing And txtIntereses.Text <> Nothing Then
                        ' curConf.toDigits turns the installments text into a number. Zero fails
                        ' the check below and nothing is recalculated.
                        cuotas = CType(curConf.toDigits(txtCuotas.Text), Integer)

                        ' The And here does not short-circuit, so the interest is parsed even when
                        ' cuotas is zero. intereses only validates the text, since calculateTerms
                        ' receives the text box values.
                        If cuotas > 0 And Decimal.TryParse(CType(oConfig.toDecimal(txtIntereses.Text), String), intereses) = True Then
                            ' The installments box is rewritten with the converted integer so that
                            ' calculateTerms reads the normalized value.
                            txtCuotas.Text = CType(cuotas, String)

                            calculateTerms(PTent.oLoans.oLoans, txtMontoAprobado.Text, txtCostoDeCierre.Text, txtIntereses.Text, reTerm, txtTermino.Text, txtCuotas.Text, _
                                                              txtGraciaMoratoriaCuota.Text, _
                                                              txtMontoPrestamo.Text, txtPagos.Text, txtMontoTotal.Text, txtGraciaMoratoria.Text, txtMontoMesMoratorio.Text, txtPorcentageMoratorio.Text, _
                                                              txtMontoCuotaMoratoria.Text)
                        End If
                    End If
                Else
                    debugg.handleMessage("Debe comenzar un nuevo Préstamo para calcular Préstamos con estas casillas.")
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the chosen notary's EmpleadoRow, read late-bound, into the contract. A disabled or
    ''' empty combo leaves curNotario unchanged.
    ''' </summary>
    Private Sub cbxNotario_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxNotario.SelectedIndexChanged
        Try
            If progLoaded = True And prestamoComenzado = True Then
                If cbxNotario.Items.Count > 0 And cbxNotario.Enabled = True Then
                    PTent.aContract.curNotario = cbxNotario.SelectedItem.EmpleadoRow
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

#Region "Eventos GotFocus"

#Region "Información Financiera"
    ''' <summary>
    ''' On focus, closing cost text goes through oConfig.toDecimal and Decimal.TryParse and is shown
    ''' as a plain Decimal string. A value of zero or less clears the box, and unparseable text is
    ''' left as typed.
    ''' </summary>
    Private Sub txtCostoDeCierre_GotFocus(sender As Object, e As System.EventArgs) Handles txtCostoDeCierre.GotFocus
        Dim value As Decimal = 0D

        Try
            If txtCostoDeCierre.Text <> Nothing Then
                If Decimal.TryParse(CType(oConfig.toDecimal(txtCostoDeCierre.Text), String), value) = True Then
                    If value > 0D Then
                        txtCostoDeCierre.Text = CType(value, String)
                    Else
                        txtCostoDeCierre.Text = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub
#End Region


#Region "Moratorio y mora"
    ''' <summary>
    ''' Despite its name, this handler is bound to txtGraciaMoratoriaCuota. It strips percent signs
    ''' so the value can be edited, for example turning "5%" into "5".
    ''' </summary>
    Private Sub txtPorcentageMoratorio_GotFocus(sender As Object, e As System.EventArgs) Handles txtGraciaMoratoriaCuota.GotFocus
        Try
            txtGraciaMoratoriaCuota.Text = txtGraciaMoratoriaCuota.Text.Replace("%", "")
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub
#End Region

#Region "Información de Préstamo"
    ''' <summary>
    ''' Same normalization as the closing cost field: a positive value is rewritten plainly, zero or
    ''' less clears the box, and unparseable text is left as it is.
    ''' </summary>
    Private Sub txtMontoPrestamo_GotFocus(sender As Object, e As System.EventArgs) Handles txtMontoPrestamo.GotFocus
        Dim value As Decimal = 0D

        Try
            If txtMontoPrestamo.Text <> Nothing Then
                If Decimal.TryParse(CType(oConfig.toDecimal(txtMontoPrestamo.Text), String), value) = True Then
                    If value > 0D Then
                        txtMontoPrestamo.Text = CType(value, String)
                    Else
                        txtMontoPrestamo.Text = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub
#End Region

#End Region


End Class
