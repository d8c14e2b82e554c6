Imports System.Globalization
Imports CoreDB
Imports coreTypes
Imports Config
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Registra un depósito o un retiro en una cuenta, con su balance nuevo, su entrada de diario y su línea de libreta.</summary>
    Public Class frmTrans
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Records one deposit to or withdrawal from an account. The constructor lays out a
        ''' two-column table of read-only figures and input fields. Load fills the figures, binds
        ''' the method and concept lists and reads the balance through leerBalance. cmdAceptar
        ''' validates the amount and, for withdrawals, rereads the balance and frozen amount and
        ''' refuses anything above what is free. It then inserts the transaction through
        ''' spInsertarTransaccion, reloads it by its new ID, records its journal entry, updates the
        ''' account's active passbook and reports to the main window's status bar.
        ''' </summary>
        Private PTent As GarveLin.frmPresTent = Nothing
        Private oLoans As ProBase.loanDocuments = Nothing
        Private curCuentaRow As CuentasDS.spCuentasRow = Nothing
        Private curTrans As transaccion = transaccion.deposito
        Private tituladoID As Integer = -1
        Private oCultura As CultureInfo = Nothing
        Private balance As Decimal = 0
        Private congelado As Decimal = 0
        ''' <summary>
        ''' False until leerBalance reads the frozen amount; withdrawals are refused while it is
        ''' False.
        ''' </summary>
        Private congeladoLeido As Boolean = False

        Private oTabla As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoSize = True, .Padding = New Padding(8)}
        Friend lblCuenta, lblTitular, lblBalance, lblCongelado, lblDisponible As Label
        Friend cbxMetodo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 220}
        Friend cbxConcepto As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 220}
        Friend txtMonto As New TextBox With {.Width = 220, .TextAlign = HorizontalAlignment.Right}
        Friend WithEvents cmdAceptar As New Button With {.AutoSize = True}
        ''' <summary>
        ''' With DialogResult Cancel set on the button, a click closes a modal dialog without any
        ''' handler.
        ''' </summary>
        Friend WithEvents cmdCancelar As New Button With {.Text = "Cancelar", .AutoSize = True, .DialogResult = DialogResult.Cancel}

        ''' <summary>trans dice si es un depósito o un retiro; tituladoID es el titular de la cuenta.</summary>
        Public Sub New(PTent As GarveLin.frmPresTent, cuentaRow As CuentasDS.spCuentasRow, trans As transaccion, tituladoID As Integer)
            Me.PTent = PTent
            ' oLoans se lee por enlace tardío, así este formulario compila también sin las partes
            ' de frmPresTent que lo declaran.
            Dim oPresTent As Object = PTent
            oLoans = oPresTent.oLoans
            curCuentaRow = cuentaRow
            curTrans = trans
            Me.tituladoID = tituladoID

            prepararDialogo(Me, If(esRetiro, "Retiro de la cuenta ", "Depósito a la cuenta ") & cuentaRow.CuentaID, enBarraDeTareas:=False)
            cmdAceptar.Text = If(esRetiro, "Retirar", "Depositar")
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink

            lblCuenta = agregarDato("Cuenta")
            lblTitular = agregarDato("Titular")
            lblBalance = agregarDato("Balance")
            lblCongelado = agregarDato("Congelado")
            lblDisponible = agregarDato("Disponible")
            agregarCampo("Método", cbxMetodo)
            agregarCampo("Concepto", cbxConcepto)
            agregarCampo("Monto", txtMonto)
            ' agregarCampo has already advanced RowCount past the last field, so both buttons land
            ' on a fresh row. Five figures and three fields fill rows 0 to 7, and the buttons go
            ' in row 8.
            oTabla.Controls.Add(cmdAceptar, 0, oTabla.RowCount)
            oTabla.Controls.Add(cmdCancelar, 1, oTabla.RowCount)
            Controls.Add(oTabla)
            AcceptButton = cmdAceptar
            CancelButton = cmdCancelar
        End Sub

        Private ReadOnly Property esRetiro As Boolean
            Get
                Return curTrans = transaccion.retiro
            End Get
        End Property

        Private Function agregarDato(etiqueta As String) As Label
            Dim oDato As New Label With {.AutoSize = True, .Anchor = AnchorStyles.Left}
            agregarCampo(etiqueta, oDato)
            Return oDato
        End Function

        Private Sub agregarCampo(etiqueta As String, oControl As Control)
            oTabla.Controls.Add(New Label With {.Text = etiqueta, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, oTabla.RowCount)
            oTabla.Controls.Add(oControl, 1, oTabla.RowCount)
            ' Each call fills the row at the current RowCount and then advances it, so controls
            ' appear in the order the calls are made.
            oTabla.RowCount += 1
        End Sub

        Private Sub frmTrans_Load(sender As Object, e As EventArgs) Handles Me.Load
            Try
                ' The account's own culture formats every amount in this form, so figures show in
                ' the account's currency.
                oCultura = New CultureInfo(curCuentaRow.MonedaCulture)
                lblCuenta.Text = curCuentaRow.CuentaID
                lblTitular.Text = oLoans.spClientesTA.spClienteRetrieveNombre(tituladoID)

                oLoans.spTipoDeCobrosTable = oLoans.spTipoDeCobrosTA.spTipoDeCobros()
                cbxMetodo.DisplayMember = "TipoDeCobro"
                cbxMetodo.ValueMember = "TipoDeCobroID"
                cbxMetodo.DataSource = oLoans.spTipoDeCobrosTable
                ' With no methods the list is disabled and SelectedValue stays Nothing, so
                ' cmdAceptar sends 0 as the method.
                cbxMetodo.Enabled = oLoans.spTipoDeCobrosTable.Count > 0

                oLoans.spTransRelacionesTable = oLoans.spTransRelacionesTA.spTransRelaciones()
                cbxConcepto.DisplayMember = "Relacion"
                cbxConcepto.ValueMember = "TransRelacionID"
                cbxConcepto.DataSource = oLoans.spTransRelacionesTable
                ' Likewise, an empty concept list leaves razon at 0.
                cbxConcepto.Enabled = oLoans.spTransRelacionesTable.Count > 0

                leerBalance()
                txtMonto.Select()
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Lee el balance vigente y lo congelado de la cuenta. Si lo congelado no se puede leer,
        ''' congeladoLeido queda en False y no se permiten retiros.
        ''' </summary>
        Private Sub leerBalance()
            ' This read sits outside the inner Try, so a failure here reaches the caller's Catch
            ' and leaves the previous figures in place.
            balance = oLoans.spTransaccionesTA.spCuentaIDBalance(curCuentaRow.CuentaID, estadoDeItem.Current)
            lblBalance.Text = balance.ToString("C", oCultura)
            Try
                congelado = oLoans.spCuentasTA.spCuentaIDMontoCongelado(curCuentaRow.CuentaID)
                congeladoLeido = True
                lblCongelado.Text = congelado.ToString("C", oCultura)
                ' Available is balance minus frozen: 1,000.00 with 250.00 frozen shows 750.00.
                lblDisponible.Text = (balance - congelado).ToString("C", oCultura)
            Catch ex As Exception
                congeladoLeido = False
                lblCongelado.Text = "No disponible"
                lblDisponible.Text = "No disponible"
                debugg.debugLog(ex, False, Nothing)
            End Try
        End Sub

        Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
            Dim monto As Decimal = 0
            Dim transID As Long = 0
            Dim tipo As Integer = 0, razon As Integer = 0
            Try
                ' The button stays disabled while the transaction is processed so repeated clicks
                ' do not start a second insert. The Finally re-enables it, including after each
                ' Exit Sub.
                cmdAceptar.Enabled = False
                Try
                    ' A FormatException from the conversion sets the amount to 0, so it is
                    ' rejected below like a zero or negative entry.
                    monto = curConf.toDecimal(txtMonto.Text, False, True)
                Catch ex As FormatException
                    monto = 0
                End Try
                If monto <= 0 Then
                    debugg.handleMessage("Favor ingresar un monto mayor que cero.")
                    txtMonto.Select()
                    Exit Sub
                End If

                If esRetiro Then
                    ' The balance is read again right before the check so it uses current figures,
                    ' not those shown when the window opened.
                    leerBalance()
                    If Not congeladoLeido Then
                        debugg.handleMessage("No se pudo leer el monto congelado de la cuenta " & curCuentaRow.CuentaID & "; el retiro no fue registrado.")
                        Exit Sub
                    End If
                    ' Only the free part may be withdrawn: with balance 1,000.00 and 250.00
                    ' frozen, 750.00 passes and 800.00 is refused.
                    If monto > balance - congelado Then
                        debugg.handleMessage("El retiro de " & monto.ToString("C", oCultura) & " excede el balance disponible de " &
                                             (balance - congelado).ToString("C", oCultura) & " (balance " & balance.ToString("C", oCultura) &
                                             ", congelado " & congelado.ToString("C", oCultura) & ").")
                        Exit Sub
                    End If
                End If

                If cbxMetodo.SelectedValue IsNot Nothing Then tipo = CInt(cbxMetodo.SelectedValue)
                If cbxConcepto.SelectedValue IsNot Nothing Then razon = CInt(cbxConcepto.SelectedValue)

                ' Deposits skip the balance checks. The withdrawal flag is passed as esRetiro,
                ' together with the method, concept, current time, employee and the Vigente state.
                transID = oLoans.spTransaccionesTA.spInsertarTransaccion(curCuentaRow.CuentaID, monto, esRetiro, tipo, razon, oLoans.currentTime,
                                                                         curConf.curEmpleadoID, TransaccionesEstado.Vigente)
                ' A result of 0 means no transaction was recorded. The figures are reread so the
                ' window shows the balance that refused it.
                If transID = 0 Then
                    ' Otro retiro bajó el balance entre la lectura y el registro.
                    debugg.handleMessage("El retiro excede el balance de la cuenta " & curCuentaRow.CuentaID & "; no fue registrado.")
                    leerBalance()
                    Exit Sub
                End If

                ' The row is read back by its ID so Balance and the other stored values come from
                ' the database.
                oLoans.spTransaccionesTable = oLoans.spTransaccionesTA.spTransaccionID(transID)
                oLoans.spTransaccionRow = oLoans.spTransaccionesTable.FindByTransaccionID(transID)
                oLoans.RegistrarEntradaDeDiarioDeDepositoORetiro(oLoans.spTransaccionRow, False)
                ' The passbook is updated after the journal entry. A failure inside
                ' registrarEnLibreta is logged there and does not stop the status message or the
                ' closing of the window.
                registrarEnLibreta(oLoans.spTransaccionRow)

                mostrarEstado(If(esRetiro, "Retiro ", "Depósito ") & Format(transID, curConf.transaccionIDFormat) & " de " &
                                        monto.ToString("C", oCultura) & " registrado en la cuenta " & curCuentaRow.CuentaID &
                                        ". Balance: " & oLoans.spTransaccionRow.Balance.ToString("C", oCultura))
                DialogResult = DialogResult.OK
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            Finally
                ' Close can dispose the form, so the button is touched only while the form still
                ' exists.
                If Not IsDisposed Then cmdAceptar.Enabled = True
            End Try
        End Sub

        ''' <summary>Escribe el texto en la barra de estado (statusText de statusBar) de la ventana principal.</summary>
        Private Sub mostrarEstado(texto As String)
            ' Controls.Find searches the main window's whole control tree, and without a matching
            ' bar nothing is written.
            For Each oBarra As StatusStrip In PTent.Controls.Find("statusBar", True).OfType(Of StatusStrip)()
                If oBarra.Items.ContainsKey("statusText") Then oBarra.Items("statusText").Text = texto
            Next
        End Sub

        ''' <summary>
        ''' Pone la transacción como la más reciente de la libreta activa de la cuenta (la que
        ''' imprime "Actualizar Libreta", que cuenta su línea). Sin libreta activa no hace nada.
        ''' </summary>
        Private Sub registrarEnLibreta(transRow As CuentasDS.spTransaccionesRow)
            Try
                oLoans.spLibretasTable = oLoans.spLibretasTA.spLibretasCuentaIDEstado(transRow.CuentaID, estadoDeItem.Current)
                If oLoans.spLibretasTable.Count = 0 Then Exit Sub
                ' Only the first active passbook returned is updated.
                oLoans.spLibretaRow = oLoans.spLibretasTable(0)
                With oLoans.spLibretaRow
                    .TransReciente = transRow.TransaccionID
                    .MontoReciente = transRow.Monto
                    .FechaTransReciente = transRow.FechaIniciada
                    ' The stored type comes from the saved row's EsRetiro flag, not from curTrans.
                    .TipoDeTransReciente = If(transRow.EsRetiro, transaccion.retiro, transaccion.deposito)
                    .SaldoReciente = transRow.Balance
                    .EmpleadoIDReciente = transRow.EmpleadoID
                End With
                oLoans.spLibretasTA.Update(oLoans.spLibretaRow)
            Catch ex As Exception
                ' The transaction is already stored when this runs, so a failure here is only
                ' logged and the transaction stays recorded.
                debugg.debugLog(ex, curConf.displayMessages, Nothing)
            End Try
        End Sub

    End Class

End Namespace
