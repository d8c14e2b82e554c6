Imports System.Globalization
Imports CoreDB
Imports coreTypes
Imports Config
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Congela un monto del balance de una cuenta, que no se puede retirar hasta que se libere.</summary>
    Public Class frmFrizarCuenta
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Freezes part of an account's balance, or releases everything frozen, after showing the
        ''' balance, the frozen amount and what remains available. The constructor builds the layout
        ''' row by row through agregarDato and agregarCampo. The account is loaded only when the
        ''' form is shown. leerBalance re-reads both figures from the database before every check
        ''' and after every change, so a decision never rests on values that may be stale.
        ''' </summary>
        Private oConfig As curConf = Nothing
        Private oLoans As ProBase.loanDocuments = Nothing
        Private cuentaID As String = Nothing
        Private curCuentaRow As CuentasDS.spCuentasRow = Nothing
        ''' <summary>
        ''' Built from the account's MonedaCulture when the form is shown, and used for every amount
        ''' displayed, so figures appear in the account's own currency.
        ''' </summary>
        Private oCultura As CultureInfo = Nothing
        ''' <summary>
        ''' balance and congelado hold the last values read by leerBalance; available is always
        ''' computed as balance minus congelado.
        ''' </summary>
        Private balance As Decimal = 0
        Private congelado As Decimal = 0

        Private oTabla As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoSize = True, .Padding = New Padding(8)}
        Friend lblCuenta, lblTitular, lblBalance, lblCongelado, lblDisponible As Label
        Friend txtMonto As New TextBox With {.Width = 220, .TextAlign = HorizontalAlignment.Right}
        Friend txtRazon As New TextBox With {.Width = 220, .MaxLength = 200}
        Friend WithEvents cmdCongelar As New Button With {.Text = "Congelar Monto", .AutoSize = True}
        Friend WithEvents cmdLiberar As New Button With {.Text = "Liberar Congelado", .AutoSize = True}
        Friend WithEvents cmdCerrar As New Button With {.Text = "Cerrar", .AutoSize = True, .DialogResult = DialogResult.Cancel}

        Public Sub New(oConfig As curConf, cuentaID As String, oLoans As ProBase.loanDocuments)
            Me.oConfig = oConfig
            Me.cuentaID = cuentaID
            Me.oLoans = oLoans

            Text = "Congelar Monto de la Cuenta " & cuentaID
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink

            ' The order of these calls sets the order of the rows, because each call puts its pair
            ' in the row after the one before.
            lblCuenta = agregarDato("Cuenta")
            lblTitular = agregarDato("Titular")
            lblBalance = agregarDato("Balance")
            lblCongelado = agregarDato("Congelado")
            lblDisponible = agregarDato("Disponible")
            agregarCampo("Monto a congelar", txtMonto)
            agregarCampo("Razón", txtRazon)
            oTabla.Controls.Add(cmdCongelar, 0, oTabla.RowCount)
            oTabla.Controls.Add(cmdLiberar, 1, oTabla.RowCount)
            oTabla.RowCount += 1
            oTabla.Controls.Add(cmdCerrar, 1, oTabla.RowCount)
            Controls.Add(oTabla)
            ' Enter triggers a freeze and Escape closes the form.
            AcceptButton = cmdCongelar
            CancelButton = cmdCerrar
        End Sub

        ''' <summary>
        ''' Adds a label row and returns its value label, so the caller can fill it once the account
        ''' is loaded.
        ''' </summary>
        Private Function agregarDato(etiqueta As String) As Label
            Dim oDato As New Label With {.AutoSize = True, .Anchor = AnchorStyles.Left}
            agregarCampo(etiqueta, oDato)
            Return oDato
        End Function

        ''' <summary>
        ''' Puts the caption in column 0 and the control in column 1 of the next free row, then
        ''' advances RowCount so the next call starts a new row.
        ''' </summary>
        Private Sub agregarCampo(etiqueta As String, oControl As Control)
            oTabla.Controls.Add(New Label With {.Text = etiqueta, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, oTabla.RowCount)
            oTabla.Controls.Add(oControl, 1, oTabla.RowCount)
            oTabla.RowCount += 1
        End Sub

        Private Sub frmFrizarCuenta_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            Try
                curCuentaRow = Nothing
                ' In VB a string compared with Nothing also matches "", so an empty account ID
                ' skips the query. Either way, the form reports that the account was not found and
                ' closes.
                If cuentaID <> Nothing Then curCuentaRow = oLoans.spCuentasTA.spCuentaID(cuentaID).FirstOrDefault()
                If curCuentaRow Is Nothing Then
                    debugg.handleMessage("No se encontró la cuenta " & cuentaID & ".")
                    Close()
                    Exit Sub
                End If
                oCultura = New CultureInfo(curCuentaRow.MonedaCulture)
                lblCuenta.Text = curCuentaRow.CuentaID
                lblTitular.Text = oLoans.spClientesTA.spClienteRetrieveNombre(curCuentaRow.TituladoID)
                leerBalance()
                txtMonto.Select()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub leerBalance()
            ' Only transactions in the Current state count toward the balance.
            balance = oLoans.spTransaccionesTA.spCuentaIDBalance(curCuentaRow.CuentaID, estadoDeItem.Current)
            congelado = oLoans.spCuentasTA.spCuentaIDMontoCongelado(curCuentaRow.CuentaID)
            lblBalance.Text = balance.ToString("C", oCultura)
            lblCongelado.Text = congelado.ToString("C", oCultura)
            lblDisponible.Text = (balance - congelado).ToString("C", oCultura)
            ' Release is enabled only while something is frozen.
            cmdLiberar.Enabled = congelado > 0
        End Sub

        ''' <summary>Congela el monto escrito; no puede pasar del balance disponible (balance menos lo ya congelado).</summary>
        Private Sub cmdCongelar_Click(sender As Object, e As EventArgs) Handles cmdCongelar.Click
            Dim monto As Decimal = 0
            Try
                If curCuentaRow Is Nothing Then Exit Sub
                Try
                    ' Text that cannot be parsed becomes 0, so it gets the same message as a zero
                    ' or negative amount.
                    monto = curConf.toDecimal(txtMonto.Text, False, True)
                Catch ex As FormatException
                    monto = 0
                End Try
                If monto <= 0 Then
                    debugg.handleMessage("Favor ingresar un monto mayor que cero.")
                    txtMonto.Select()
                    Exit Sub
                End If
                ' The balance is re-read before the check so the limit reflects the latest stored
                ' values. Example: a balance of 1,000 with 300 frozen leaves 700 available, so 800
                ' is refused and 700 is accepted.
                leerBalance()
                If monto > balance - congelado Then
                    debugg.handleMessage("No se puede congelar " & monto.ToString("C", oCultura) & ": el balance disponible es " &
                                         (balance - congelado).ToString("C", oCultura) & ".")
                    Exit Sub
                End If
                ' The reason is saved trimmed and may be empty. The time and employee are recorded
                ' with the freeze.
                oLoans.spCuentasTA.spCongelarMonto(curCuentaRow.CuentaID, monto, txtRazon.Text.Trim, oLoans.currentTime, curConf.curEmpleadoID)
                leerBalance()
                txtMonto.Clear()
                txtRazon.Clear()
                debugg.handleMessage("Se congelaron " & monto.ToString("C", oCultura) & " de la cuenta " & curCuentaRow.CuentaID & ".")
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>Libera todo lo congelado de la cuenta.</summary>
        Private Sub cmdLiberar_Click(sender As Object, e As EventArgs) Handles cmdLiberar.Click
            Try
                If curCuentaRow Is Nothing Then Exit Sub
                leerBalance()
                ' Re-read first, so nothing is asked or released when the amount frozen is already
                ' zero.
                If congelado <= 0 Then Exit Sub
                If MsgBox("¿Liberar los " & congelado.ToString("C", oCultura) & " congelados de la cuenta " & curCuentaRow.CuentaID & "?",
                          MsgBoxStyle.YesNo, "Liberar Congelado") = MsgBoxResult.Yes Then
                    oLoans.spCuentasTA.spLiberarMontoCongelado(curCuentaRow.CuentaID, oLoans.currentTime, curConf.curEmpleadoID)
                    leerBalance()
                End If
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

    End Class

End Namespace
