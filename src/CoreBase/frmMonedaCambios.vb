Imports Config
Imports CoreDB

Namespace Global.CoreBase

    ''' <summary>Las tasas de cambio del dólar y del euro en moneda nacional, guardadas como parámetros de la empresa.</summary>
    Public Class frmMonedaCambios
        Inherits System.Windows.Forms.Form

        ' Parámetros (spParametros) de las tasas; coreTypes.Parametros no les tiene nombre todavía.
        Public Const tasaDolarParametroID As Integer = 140
        ''' <summary>
        ''' Dollar and euro rates live in spParametros rows under these two IDs, stored as text.
        ''' </summary>
        Public Const tasaEuroParametroID As Integer = 141

        Private oPTent As Form
        Private empleadoID As Integer
        ''' <summary>
        ''' Kept from the editarTasa argument; the constructor applies it directly to the controls.
        ''' </summary>
        Private puedeEditarTasa As Boolean
        Private spParametrosTA As New spParametrosTableAdapter
        Friend WithEvents lblMoneda As New Label
        Friend WithEvents lblDolar As New Label
        Friend WithEvents txtDolar As New TextBox
        Friend WithEvents lblEuro As New Label
        Friend WithEvents txtEuro As New TextBox
        Friend WithEvents btnGuardar As New Button
        Friend WithEvents btnCerrar As New Button

        ''' <summary>Los seis permisos vienen de la ventana principal; aquí cuentan revisarCambios (ver) y editarTasa (cambiar).</summary>
        Public Sub New(oPTent As Form, empleadoID As Integer, agregarTipoDeMonedas As Boolean, editarTipoDeMonedas As Boolean, cambiarEstadoTipoDeMonedas As Boolean, revisarCambios As Boolean, editarTasa As Boolean, anularComprobante As Boolean)
            Me.oPTent = oPTent
            Me.empleadoID = empleadoID
            Me.puedeEditarTasa = editarTasa
            prepararDialogo(Me, "Cambio de Moneda", enBarraDeTareas:=False)
            lblMoneda.Text = "Moneda nacional: " & curConf.curMoneda
            lblMoneda.SetBounds(12, 10, 300, 20)
            lblDolar.Text = "1 dólar (USD) =" : lblDolar.SetBounds(12, 42, 110, 20)
            txtDolar.SetBounds(126, 40, 186, 22)
            lblEuro.Text = "1 euro (EUR) =" : lblEuro.SetBounds(12, 72, 110, 20)
            txtEuro.SetBounds(126, 70, 186, 22)
            txtDolar.ReadOnly = Not editarTasa
            txtEuro.ReadOnly = Not editarTasa
            txtDolar.Visible = revisarCambios Or editarTasa
            txtEuro.Visible = revisarCambios Or editarTasa
            btnGuardar.Text = "Guardar"
            btnCerrar.Text = "Cerrar"
            btnGuardar.Enabled = editarTasa
            btnGuardar.SetBounds(130, 104, 86, 28)
            btnCerrar.SetBounds(226, 104, 86, 28)
            Me.Controls.AddRange(New Control() {lblMoneda, lblDolar, txtDolar, lblEuro, txtEuro, btnGuardar, btnCerrar})
            Me.CancelButton = btnCerrar
            Me.ClientSize = New Size(324, 142)
        End Sub

        ''' <summary>
        ''' A rate box is filled only if its parameter row exists; otherwise it stays empty until
        ''' the first save creates it.
        ''' </summary>
        Private Sub frmMonedaCambios_Load(sender As Object, e As EventArgs) Handles Me.Load
            Try
                If spParametrosTA.spParametroIDCount(tasaDolarParametroID) > 0 Then txtDolar.Text = spParametrosTA.spParametroID(tasaDolarParametroID)
                If spParametrosTA.spParametroIDCount(tasaEuroParametroID) > 0 Then txtEuro.Text = spParametrosTA.spParametroID(tasaEuroParametroID)
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            Try
                Dim dolar As Decimal = 0, euro As Decimal = 0
                ' Both rates must parse as decimals in the current culture and be above zero; if
                ' either fails, neither is saved. For example "0" or "abc" in either box stops the
                ' save.
                If Not Decimal.TryParse(txtDolar.Text, dolar) OrElse dolar <= 0 OrElse Not Decimal.TryParse(txtEuro.Text, euro) OrElse euro <= 0 Then
                    Debug.debugg.handleMessage("Las tasas deben ser números mayores que cero.")
                    Exit Sub
                End If
                ' The dollar rate is written before the euro rate.
                guardarTasa(tasaDolarParametroID, dolar)
                guardarTasa(tasaEuroParametroID, euro)
                Debug.debugg.handleMessage("Las tasas de cambio han sido guardadas.")
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        ''' <summary>
        ''' Updates the parameter when a row with that ID exists and inserts one when it does not,
        ''' so the first save creates the row. The rate is stored with CStr, in the current
        ''' culture's number format.
        ''' </summary>
        Private Sub guardarTasa(parametroID As Integer, tasa As Decimal)
            If spParametrosTA.spParametroIDCount(parametroID) > 0 Then
                spParametrosTA.spActualizarParametro(CStr(tasa), parametroID)
            Else
                spParametrosTA.Insert(parametroID, CStr(tasa))
            End If
        End Sub

        ''' <summary>
        ''' Not the same as the Esc key's handling: CancelButton is this button, so Esc also reaches
        ''' this handler.
        ''' </summary>
        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Me.Close()
        End Sub

    End Class

End Namespace
