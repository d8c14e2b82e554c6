Imports CoreDB
Imports coreTypes
Imports Debug

Namespace Global.ProBase

    ''' <summary>Reasigna el representante (EmpleadoID) de los préstamos elegidos.</summary>
    Public Class frmAssign
        Inherits System.Windows.Forms.Form

        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        ''' <summary>
        ''' The chosen loans. These rows are copies, set to the new EmpleadoID after each loan is
        ''' saved.
        ''' </summary>
        Private curPrestamosTable As prestamosDS.spPrestamosDataTable
        ''' <summary>Se reasignó al menos un préstamo.</summary>
        Public reasignado As Boolean = False

        Friend WithEvents lblEmpleado As New Label
        Friend WithEvents cbxEmpleados As New ComboBox
        Friend WithEvents btnAsignar As New Button
        Friend WithEvents btnCancelar As New Button

        Public Sub New(PTent As GarveLin.frmPresTent, prestamosTable As prestamosDS.spPrestamosDataTable)
            Me.PTent = PTent
            oLoans = CObj(PTent).oLoans
            Me.curPrestamosTable = prestamosTable
            ' The title shows how many rows will be reassigned, for example "Reasignar 3
            ' Préstamo(s)".
            Text = "Reasignar " & prestamosTable.Count & " Préstamo(s)"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Drawing.Size(360, 100)
            lblEmpleado.SetBounds(12, 14, 100, 20)
            lblEmpleado.Text = "Representante:"
            cbxEmpleados.SetBounds(120, 10, 228, 22)
            cbxEmpleados.DropDownStyle = ComboBoxStyle.DropDownList
            ' Items are pairs of EmpleadoID and full name. DisplayMember "Value" shows the name,
            ' and btnAsignar_Click reads the Key.
            cbxEmpleados.DisplayMember = "Value"
            btnAsignar.SetBounds(120, 58, 100, 28)
            btnAsignar.Text = "&Asignar"
            btnCancelar.SetBounds(248, 58, 100, 28)
            btnCancelar.Text = "&Cancelar"
            Controls.AddRange(New Control() {lblEmpleado, cbxEmpleados, btnAsignar, btnCancelar})
            AcceptButton = btnAsignar
            CancelButton = btnCancelar
            Try
                ' Only employees in the Activo state are offered. If the query fails, the error is
                ' logged and the list stays empty, so Asignar can only report that no
                ' representative was chosen.
                For Each oEmpleado In oLoans.spEmpleadosTA.spEmpleadosEstado(empleadoEstado.Activo)
                    cbxEmpleados.Items.Add(New KeyValuePair(Of Integer, String)(oEmpleado.EmpleadoID, oEmpleado.Nombre & " " & oEmpleado.Apellido))
                Next
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnAsignar_Click(sender As Object, e As EventArgs) Handles btnAsignar.Click
            Try
                If cbxEmpleados.SelectedItem Is Nothing Then
                    debugg.handleMessage("Debe elegir un representante.")
                    Exit Sub
                End If
                Dim empleadoID As Integer = CType(cbxEmpleados.SelectedItem, KeyValuePair(Of Integer, String)).Key
                ' Las filas elegidas son copias: se guarda la fila de la base de datos de cada una.
                For Each oCopia As prestamosDS.spPrestamosRow In curPrestamosTable
                    ' Each loan is reloaded from the database by PrestamoID. A loan that is no
                    ' longer found is skipped without a message.
                    Dim oPrestamo As prestamosDS.spPrestamosRow = oLoans.spPrestamosTA.spPrestamoID(oCopia.PrestamoID).FirstOrDefault()
                    If oPrestamo Is Nothing Then Continue For
                    oPrestamo.EmpleadoID = empleadoID
                    ' Each loan is saved on its own. An exception partway leaves the earlier loans
                    ' saved, reasignado True and the form open.
                    oLoans.spPrestamosTA.Update(oPrestamo)
                    ' The copy gets the same EmpleadoID, so the caller's table matches what was
                    ' saved.
                    oCopia.EmpleadoID = empleadoID
                    reasignado = True
                Next
                ' Marks the edited copies as unchanged, so their new EmpleadoID is not left as a
                ' pending change.
                curPrestamosTable.AcceptChanges()
                ' Closes even when every loan was skipped; reasignado then stays False.
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            Close()
        End Sub

    End Class

End Namespace
