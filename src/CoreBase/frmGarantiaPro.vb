Imports Config
Imports coreTypes
Imports CoreDB

Namespace Global.CoreBase

    ''' <summary>Las garantías del cliente, del garante o del segundo garante de un préstamo: verlas, agregarlas y retirarlas.</summary>
    Public Class frmGarantiaPro
        Inherits System.Windows.Forms.Form

        ''' <summary>Las garantías del perfil al cerrar la ventana.</summary>
        Public curGarantiasTable As prestamosDS.spGarantiasDataTable = Nothing

        ''' <summary>
        ''' Lists, adds and withdraws the collateral items of the client, guarantor or second
        ''' guarantor of a loan. The constructor chooses whose items to use and keeps that ID in
        ''' clienteID. cargarGarantias reloads the whole table after every change and leaves deleted
        ''' items out of the list. Items are never removed from the database: withdrawing sets their
        ''' condition to Eliminada and their state to Inactiva, and items that are seized or
        ''' auctioned are refused.
        ''' </summary>
        Private oPTent As GarveLin.frmPresTent
        ''' <summary>
        ''' Stays 0 when the chosen profile has no person on the loan. cargarGarantias then disables
        ''' adding.
        ''' </summary>
        Private clienteID As Integer = 0
        Private spGarantiasTA As New prestamosDSTableAdapters.spGarantiasTableAdapter
        Friend WithEvents lblPerfil As New Label
        Friend WithEvents garantiasList As New ListView
        Friend WithEvents lblArticulo As New Label
        Friend WithEvents txtArticulo As New TextBox
        Friend WithEvents lblCantidad As New Label
        Friend WithEvents txtCantidad As New TextBox
        Friend WithEvents lblValor As New Label
        Friend WithEvents txtValor As New TextBox
        Friend WithEvents lblDescripcion As New Label
        Friend WithEvents txtDescripcion As New TextBox
        Friend WithEvents btnAgregar As New Button
        Friend WithEvents btnRetirar As New Button
        Friend WithEvents btnCerrar As New Button

        Public Sub New(oPrestamoRow As prestamosDS.spPrestamosRow, oPTent As GarveLin.frmPresTent, perfil As tipoDePerfil)
            Me.oPTent = oPTent
            Select Case perfil
                Case tipoDePerfil.garante
                    If Not oPrestamoRow.IsGaranteIDNull Then clienteID = oPrestamoRow.GaranteID
                Case tipoDePerfil.segundoGarante
                    ' PrestamoGID is stored as text. TryParse leaves clienteID at 0 when the text
                    ' is not a whole number, and the form then treats it as having no profile.
                    If Not oPrestamoRow.IsPrestamoGIDNull Then Integer.TryParse(oPrestamoRow.PrestamoGID, clienteID)
                Case Else
                    clienteID = oPrestamoRow.ClienteID
            End Select
            prepararDialogo(Me, "Garantías", enBarraDeTareas:=False)
            ' The second guarantor is also labeled "garante".
            lblPerfil.Text = "Garantías del " & If(perfil = tipoDePerfil.garante Or perfil = tipoDePerfil.segundoGarante, "garante", "cliente") & " " & clienteID & " (préstamo " & oPrestamoRow.PrestamoID & ")"
            lblPerfil.SetBounds(8, 8, 544, 20)
            prepararLista(garantiasList, 8, 30, 544, 200, ocultarSeleccion:=False)
            garantiasList.Columns.Add("ID", 50)
            garantiasList.Columns.Add("Artículo", 160)
            garantiasList.Columns.Add("Cantidad", 60)
            garantiasList.Columns.Add("Valor", 90)
            garantiasList.Columns.Add("Estado", 80)
            garantiasList.Columns.Add("Descripción", 100)
            lblArticulo.Text = "Artículo" : lblArticulo.SetBounds(8, 240, 60, 20)
            txtArticulo.SetBounds(70, 238, 180, 22)
            lblCantidad.Text = "Cantidad" : lblCantidad.SetBounds(260, 240, 60, 20)
            txtCantidad.SetBounds(322, 238, 50, 22) : txtCantidad.Text = "1"
            lblValor.Text = "Valor" : lblValor.SetBounds(382, 240, 40, 20)
            txtValor.SetBounds(424, 238, 128, 22)
            lblDescripcion.Text = "Descripción" : lblDescripcion.SetBounds(8, 270, 70, 20)
            txtDescripcion.SetBounds(80, 268, 472, 22)
            btnAgregar.Text = "Agregar"
            btnRetirar.Text = "Retirar"
            btnCerrar.Text = "Cerrar"
            btnAgregar.SetBounds(274, 300, 86, 28)
            btnRetirar.SetBounds(370, 300, 86, 28)
            btnCerrar.SetBounds(466, 300, 86, 28)
            Me.Controls.AddRange(New Control() {lblPerfil, garantiasList, lblArticulo, txtArticulo, lblCantidad, txtCantidad, lblValor, txtValor, lblDescripcion, txtDescripcion, btnAgregar, btnRetirar, btnCerrar})
            Me.CancelButton = btnCerrar
            Me.ClientSize = New Size(560, 336)
        End Sub

        Private Sub frmGarantiaPro_Load(sender As Object, e As EventArgs) Handles Me.Load
            cargarGarantias()
        End Sub

        ''' <summary>Lee las garantías del cliente; las eliminadas no se muestran.</summary>
        Private Sub cargarGarantias()
            Try
                ' The whole table is replaced on each load, including deleted rows. Only the list
                ' hides them, so FindByGarantiaID can still find any listed item.
                curGarantiasTable = spGarantiasTA.spGarantiasClienteID(clienteID)
                garantiasList.Items.Clear()
                For Each oGarantiaRow As prestamosDS.spGarantiasRow In curGarantiasTable
                    If oGarantiaRow.Condicion <> GarantiaCondicion.Eliminada Then
                        Dim lvItem As ListViewItem = garantiasList.Items.Add(CStr(oGarantiaRow.GarantiaID))
                        lvItem.SubItems.Add(oGarantiaRow.Articulo)
                        lvItem.SubItems.Add(CStr(oGarantiaRow.Cantidad))
                        ' The value column shows unit value times quantity, that is, the total for
                        ' the item.
                        lvItem.SubItems.Add(FormatCurrency(oGarantiaRow.ValorUnidad * oGarantiaRow.Cantidad))
                        lvItem.SubItems.Add(CType(oGarantiaRow.Estado, EstadoDeGarantia).ToString)
                        lvItem.SubItems.Add(If(oGarantiaRow.IsDescripcionNull, "", oGarantiaRow.Descripcion))
                    End If
                Next
                ' Items can be added only for a real profile ID, which means a positive clienteID.
                btnAgregar.Enabled = clienteID > 0
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
            Try
                Dim cantidad As Integer = 0
                Dim valorUnidad As Decimal = 0
                If txtArticulo.Text.Trim = "" Then
                    Debug.debugg.handleMessage("Debe entrar el artículo.")
                    Exit Sub
                End If
                ' The quantity must parse as a whole number of at least 1. This also keeps the
                ' division below from ever dividing by zero.
                If Not Integer.TryParse(txtCantidad.Text, cantidad) OrElse cantidad < 1 Then
                    Debug.debugg.handleMessage("La cantidad debe ser un número entero mayor que cero.")
                    Exit Sub
                End If
                ' A value of zero is accepted; only negative values or text that does not parse
                ' are refused. The text is parsed with the current culture.
                If Not Decimal.TryParse(txtValor.Text, valorUnidad) OrElse valorUnidad < 0 Then
                    Debug.debugg.handleMessage("El valor no es correcto.")
                    Exit Sub
                End If
                Dim oGarantiaRow As prestamosDS.spGarantiasRow = curGarantiasTable.NewspGarantiasRow()
                oGarantiaRow.ClienteID = clienteID
                oGarantiaRow.Articulo = txtArticulo.Text.Trim
                oGarantiaRow.Cantidad = cantidad
                ' El valor de la lista es el total; el de la fila, el de cada unidad.
                oGarantiaRow.ValorUnidad = Math.Round(valorUnidad / cantidad, 2)
                oGarantiaRow.Estado = EstadoDeGarantia.Activa
                oGarantiaRow.Condicion = GarantiaCondicion.Excelente
                If txtDescripcion.Text.Trim <> "" Then oGarantiaRow.Descripcion = txtDescripcion.Text.Trim
                curGarantiasTable.AddspGarantiasRow(oGarantiaRow)
                ' Only the new row is sent to the database. The reload that follows picks up the
                ' ID the database assigned to it.
                spGarantiasTA.Update(oGarantiaRow)
                txtArticulo.Clear() : txtValor.Clear() : txtDescripcion.Clear() : txtCantidad.Text = "1"
                cargarGarantias()
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        ''' <summary>Marca como eliminadas las garantías elegidas que no están embargadas ni subastadas.</summary>
        Private Sub btnRetirar_Click(sender As Object, e As EventArgs) Handles btnRetirar.Click
            Try
                If garantiasList.SelectedItems.Count = 0 Then Exit Sub
                If MsgBox("¿Desea retirar las garantías elegidas?", MsgBoxStyle.YesNo, "Garantías") = MsgBoxResult.No Then Exit Sub
                ' Each selected item is handled on its own, so in one pass some items can be
                ' withdrawn while others are refused with a message.
                For Each lvItem As ListViewItem In garantiasList.SelectedItems
                    Dim oGarantiaRow As prestamosDS.spGarantiasRow = curGarantiasTable.FindByGarantiaID(CLng(lvItem.Text))
                    If oGarantiaRow.Estado = EstadoDeGarantia.Embargada Or oGarantiaRow.Estado = EstadoDeGarantia.Subastada Then
                        Debug.debugg.handleMessage("La garantía " & oGarantiaRow.Articulo & " está " & CType(oGarantiaRow.Estado, EstadoDeGarantia).ToString & " y no se puede retirar.")
                    Else
                        ' The item is marked rather than deleted, so it stays in the database and
                        ' only disappears from the list.
                        oGarantiaRow.Condicion = GarantiaCondicion.Eliminada
                        oGarantiaRow.Estado = EstadoDeGarantia.Inactiva
                        spGarantiasTA.Update(oGarantiaRow)
                    End If
                Next
                cargarGarantias()
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Me.Close()
        End Sub

        Public Sub destroy()
            Me.Dispose()
        End Sub

    End Class

End Namespace
