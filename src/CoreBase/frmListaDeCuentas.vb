Imports System.Globalization
Imports CoreDB
Imports coreTypes
Imports Config
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Las otras cuentas abiertas del cliente, para elegir la que recibe los intereses de un certificado.</summary>
    Public Class frmListaDeCuentas
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Stays Nothing unless a row is picked with Elegir or a double-click; Cancelar sets it
        ''' back to Nothing.
        ''' </summary>
        Public selectedAccount As String = Nothing

        Private oLoans As ProBase.loanDocuments = Nothing
        Private oConfig As curConf = Nothing
        Private cuentaID As String = Nothing
        ''' <summary>
        ''' -1 means no account holder was given; the Shown handler checks for any negative value
        ''' and closes.
        ''' </summary>
        Private clienteID As Integer = -1

        Private oTabla As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoSize = True, .Padding = New Padding(8)}
        Friend WithEvents ListCuentas As New ListView With {.View = View.Details, .FullRowSelect = True, .MultiSelect = False, .HideSelection = False, .Width = 520, .Height = 220}
        Friend WithEvents cmdElegir As New Button With {.Text = "Elegir", .AutoSize = True}
        ''' <summary>
        ''' Its DialogResult makes a modal dialog close with Cancel on click or Esc without extra
        ''' code.
        ''' </summary>
        Friend WithEvents cmdCancelar As New Button With {.Text = "Cancelar", .AutoSize = True, .DialogResult = DialogResult.Cancel}

        ''' <summary>cuentaID es la cuenta que se edita (no se lista); clienteID, su titular.</summary>
        Public Sub New(oLoans As ProBase.loanDocuments, oConfig As curConf, cuentaID As String, clienteID As Integer)
            Me.oLoans = oLoans
            Me.oConfig = oConfig
            Me.cuentaID = cuentaID
            Me.clienteID = clienteID

            Text = "Cuentas del Cliente"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
            ListCuentas.Columns.Add("Cuenta", 140)
            ListCuentas.Columns.Add("Tipo", 130)
            ListCuentas.Columns.Add("Estado", 100)
            ListCuentas.Columns.Add("Balance", 130, HorizontalAlignment.Right)
            oTabla.Controls.Add(ListCuentas, 0, 0)
            oTabla.SetColumnSpan(ListCuentas, 2)
            oTabla.Controls.Add(cmdElegir, 0, 1)
            oTabla.Controls.Add(cmdCancelar, 1, 1)
            Controls.Add(oTabla)
            AcceptButton = cmdElegir
            CancelButton = cmdCancelar
        End Sub

        ''' <summary>
        ''' The list is filled once the window is visible, so the messages below appear over it and
        ''' Close can shut it at once.
        ''' </summary>
        Private Sub frmListaDeCuentas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            Dim oItem As ListViewItem = Nothing
            Dim balance As Decimal = 0
            Try
                ' Without a holder there is nothing to list, so the user is told and the dialog
                ' closes with no selection.
                If clienteID < 0 Then
                    debugg.handleMessage("Primero elija el titular de la cuenta.")
                    Close()
                    Exit Sub
                End If
                Dim oCuentasTable As CuentasDS.spCuentasDataTable = oLoans.spCuentasTA.spCuentasTituladoID(clienteID)
                ListCuentas.Items.Clear()
                For Each oCuentaRow As CuentasDS.spCuentasRow In oCuentasTable
                    ' Ni la cuenta que se edita ni las cerradas o anuladas pueden recibir intereses.
                    If oCuentaRow.CuentaID = cuentaID Then Continue For
                    ' Closed and anulled accounts are skipped, so only other open accounts are
                    ' offered.
                    If oCuentaRow.Estado = estadoDeCuenta.estado_Cerrado Or oCuentaRow.Estado = estadoDeCuenta.estado_Anulado Then Continue For
                    ' Each listed account costs one extra query for its current balance.
                    balance = oLoans.spTransaccionesTA.spCuentaIDBalance(oCuentaRow.CuentaID, estadoDeItem.Current)
                    oItem = ListCuentas.Items.Add(oCuentaRow.CuentaID)
                    ' Type and state are stored as enum numbers; the enum name is turned into
                    ' display text by toPhrase.
                    oItem.SubItems.Add(curConf.toPhrase([Enum].GetName(GetType(TipoDeCuenta), oCuentaRow.TipoDeCuenta)))
                    oItem.SubItems.Add(curConf.toPhrase([Enum].GetName(GetType(estadoDeCuenta), oCuentaRow.Estado)))
                    ' Each balance is formatted with its own account's culture, so accounts in
                    ' different currencies show their own symbols in one list.
                    oItem.SubItems.Add(balance.ToString("C", New CultureInfo(oCuentaRow.MonedaCulture)))
                Next
                ' If every account was skipped, the user is told and the dialog closes, leaving
                ' selectedAccount as Nothing.
                If ListCuentas.Items.Count = 0 Then
                    debugg.handleMessage("El cliente no tiene otra cuenta abierta.")
                    Close()
                End If
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub elegir()
            ' Does nothing when no row is selected, so Enter on an empty selection leaves the
            ' dialog open.
            If ListCuentas.SelectedItems.Count = 1 Then
                selectedAccount = ListCuentas.SelectedItems(0).Text
                DialogResult = DialogResult.OK
                Close()
            End If
        End Sub

        Private Sub cmdElegir_Click(sender As Object, e As EventArgs) Handles cmdElegir.Click
            elegir()
        End Sub

        Private Sub ListCuentas_DoubleClick(sender As Object, e As EventArgs) Handles ListCuentas.DoubleClick
            elegir()
        End Sub

        ''' <summary>
        ''' The button's DialogResult already closes the form; this only makes sure no earlier
        ''' choice is returned.
        ''' </summary>
        Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
            selectedAccount = Nothing
        End Sub

    End Class

End Namespace
