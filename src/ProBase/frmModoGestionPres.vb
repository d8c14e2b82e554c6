Imports Config
Imports coreTypes
Imports CoreDB

Namespace Global.ProBase

    ''' <summary>Elige el modo de gestión de préstamos (Parametros.gestionDePrestamos) y si los préstamos salen de solicitudes (Parametros.modoDePrestamo).</summary>
    Public Class frmModoGestionPres
        Inherits System.Windows.Forms.Form

        Private oPTent As Form
        Private spParametrosTA As New spParametrosTableAdapter
        Friend WithEvents lblGestion As New Label
        Friend WithEvents cbxGestion As New ComboBox
        Friend WithEvents lblSolicitudes As New Label
        Friend WithEvents cbxSolicitudes As New ComboBox
        Friend WithEvents btnGuardar As New Button
        Friend WithEvents btnCancelar As New Button

        ''' <summary>
        ''' Index i of cbxGestion's items matches modosDeGestion(i). The item list and this array
        ''' must keep the same order and length.
        ''' </summary>
        Private ReadOnly modosDeGestion() As gestionDePrestamos = {gestionDePrestamos.deshabilitada, gestionDePrestamos.Lanbemex, gestionDePrestamos.Syvavan}
        ''' <summary>
        ''' Pairs with cbxSolicitudes' items the same way. Both parameters use the
        ''' gestionDePrestamos enum, and deshabilitada is the first choice in each.
        ''' </summary>
        Private ReadOnly modosDePrestamo() As gestionDePrestamos = {gestionDePrestamos.deshabilitada, gestionDePrestamos.PrestamosSolicitados, gestionDePrestamos.ambos}

        Public Sub New(oPTent As Form)
            Me.oPTent = oPTent
            Me.Text = "Modo de Gestión de Préstamos"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
            lblGestion.Text = "Aprobación (tramitar, aprobar, desembolsar):"
            lblGestion.SetBounds(12, 12, 340, 20)
            cbxGestion.DropDownStyle = ComboBoxStyle.DropDownList
            cbxGestion.Items.AddRange(New Object() {"Sin flujo de aprobación", "Lanbemex", "Syvavan"})
            cbxGestion.SetBounds(12, 34, 340, 22)
            lblSolicitudes.Text = "Préstamos nuevos:"
            lblSolicitudes.SetBounds(12, 66, 340, 20)
            cbxSolicitudes.DropDownStyle = ComboBoxStyle.DropDownList
            cbxSolicitudes.Items.AddRange(New Object() {"Se arman sin solicitud", "Salen de una solicitud aprobada", "Con solicitud o sin ella"})
            cbxSolicitudes.SetBounds(12, 88, 340, 22)
            btnGuardar.Text = "Guardar"
            btnCancelar.Text = "Cancelar"
            btnGuardar.SetBounds(170, 124, 86, 28)
            btnCancelar.SetBounds(266, 124, 86, 28)
            Me.Controls.AddRange(New Control() {lblGestion, cbxGestion, lblSolicitudes, cbxSolicitudes, btnGuardar, btnCancelar})
            Me.AcceptButton = btnGuardar
            Me.CancelButton = btnCancelar
            Me.ClientSize = New Size(364, 162)
        End Sub

        Private Sub frmModoGestionPres_Load(sender As Object, e As EventArgs) Handles Me.Load
            Try
                ' The stored value is turned back into a list index. A value not in the array
                ' gives −1, which Math.Max raises to 0. Example: a stored value that is none of
                ' deshabilitada, Lanbemex or Syvavan selects "Sin flujo de aprobación".
                cbxGestion.SelectedIndex = Math.Max(0, Array.IndexOf(modosDeGestion, CType(leer(Parametros.gestionDePrestamos), gestionDePrestamos)))
                cbxSolicitudes.SelectedIndex = Math.Max(0, Array.IndexOf(modosDePrestamo, CType(leer(Parametros.modoDePrestamo), gestionDePrestamos)))
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        ''' <summary>
        ''' Reads a parameter as an integer. A missing row and non-numeric text both give 0.
        ''' </summary>
        Private Function leer(parametro As Parametros) As Integer
            Dim valor As Integer = 0
            If spParametrosTA.spParametroIDCount(parametro) > 0 Then Integer.TryParse(spParametrosTA.spParametroID(parametro), valor)
            Return valor
        End Function

        ''' <summary>
        ''' Updates the parameter row when it exists and inserts one otherwise. The value is stored
        ''' as the text of the enum's integer.
        ''' </summary>
        Private Sub escribir(parametro As Parametros, valor As Integer)
            If spParametrosTA.spParametroIDCount(parametro) > 0 Then
                spParametrosTA.spActualizarParametro(CStr(valor), parametro)
            Else
                spParametrosTA.Insert(parametro, CStr(valor))
            End If
        End Sub

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            Try
                ' The chosen index is mapped back to the enum value. If Load failed and nothing is
                ' selected, index −1 throws, and the error is logged.
                escribir(Parametros.gestionDePrestamos, modosDeGestion(cbxGestion.SelectedIndex))
                ' The two writes are separate, so if this one fails the first is already saved.
                escribir(Parametros.modoDePrestamo, modosDePrestamo(cbxSolicitudes.SelectedIndex))
                Me.DialogResult = DialogResult.OK
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            Me.DialogResult = DialogResult.Cancel
        End Sub

    End Class

End Namespace
