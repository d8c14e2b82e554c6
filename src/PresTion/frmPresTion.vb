Imports coreTypes

Namespace Global.PresTion

    ''' <summary>
    ''' Las preferencias del programa (menú Empresa, Opciones): los parámetros de la empresa que
    ''' el código lee con downloadParametro, en una tabla de opción y valor. Guardar escribe los
    ''' valores cambiados con changeParametro y avisa con opcionesGuardadas.
    ''' </summary>
    Public Class frmPresTion
        Inherits System.Windows.Forms.Form

        ''' <summary>Se guardaron opciones: la ventana principal vuelve a leer las que usa.</summary>
        Public Event opcionesGuardadas()

        ''' <summary>Las opciones que se muestran, en este orden.</summary>
        Public Shared ReadOnly opciones() As Parametros = {Parametros.costoEmbargo, Parametros.cargoPorMora, Parametros.cantidadPrestamosMaximos,
            Parametros.modoDePrestamo, Parametros.autoSolicitudID, Parametros.roundMesesA30Dias, Parametros.permitirEliminarGastos,
            Parametros.DecimalesRedondeo, Parametros.FormatoFecha, Parametros.imprimirRecibosPorDefecto, Parametros.Contabilidad_Usar}

        ''' <summary>
        ''' Data access object passed in by the caller. The constructor uses it to read each
        ''' parameter, and guardar uses it to read and write them.
        ''' </summary>
        Private oLoans As ProBase.loanDocuments
        Friend WithEvents gridOpciones As New DataGridView
        Friend WithEvents btnGuardar As New Button
        Friend WithEvents btnCerrar As New Button

        ''' <summary>
        ''' The form is built entirely in code. Grid rows are added in the order of opciones, so row
        ''' i always holds opciones(i). guardar depends on that pairing to know which parameter each
        ''' row edits.
        ''' </summary>
        Public Sub New(oLoans As ProBase.loanDocuments)
            Me.oLoans = oLoans
            Text = "Opciones"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(440, 340)
            gridOpciones.SetBounds(12, 12, 416, 280)
            gridOpciones.AllowUserToAddRows = False
            gridOpciones.AllowUserToDeleteRows = False
            gridOpciones.RowHeadersVisible = False
            gridOpciones.Columns.Add("Opcion", "Opción")
            gridOpciones.Columns.Add("Valor", "Valor")
            ' Only the value column can be edited. The option column shows a translated label and
            ' is never written back.
            gridOpciones.Columns(0).ReadOnly = True
            gridOpciones.Columns(0).Width = 240
            gridOpciones.Columns(1).Width = 170
            btnGuardar.SetBounds(220, 302, 100, 28)
            btnGuardar.Text = "&Guardar"
            btnCerrar.SetBounds(328, 302, 100, 28)
            btnCerrar.Text = "&Cerrar"
            Controls.AddRange(New Control() {gridOpciones, btnGuardar, btnCerrar})
            ' Setting CancelButton lets Escape close the dialog without saving.
            CancelButton = btnCerrar
            Try
                For Each opcion As Parametros In opciones
                    ' Each row gets the translated option name and the stored value. A parameter
                    ' that comes back as Nothing is shown as an empty string, so it compares equal
                    ' to an empty cell in guardar.
                    gridOpciones.Rows.Add(Config.curConf.toPhrase(opcion.ToString), CStr(If(oLoans.downloadParametro(opcion, ""), "")))
                Next
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>Guarda los valores que cambiaron; devuelve cuántos.</summary>
        Public Function guardar() As Integer
            Dim cambios As Integer = 0
            For i As Integer = 0 To opciones.Length - 1
                ' A cleared cell can hold Nothing, which becomes "" here before trimming. For
                ' example, if the stored value is "2" and the cell holds " 2 ", the two compare
                ' equal and nothing is written.
                Dim valor As String = CStr(If(gridOpciones.Rows(i).Cells(1).Value, "")).Trim
                ' The stored value is read again at save time rather than cached. A change is
                ' counted only when it differs from what is in the store at that moment.
                If valor <> CStr(If(oLoans.downloadParametro(opciones(i), ""), "")) Then
                    oLoans.changeParametro(opciones(i), valor)
                    cambios += 1
                End If
            Next
            ' The event is raised only when at least one parameter was written, so listeners skip
            ' reloading after a save that changed nothing.
            If cambios > 0 Then RaiseEvent opcionesGuardadas()
            Return cambios
        End Function

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            Try
                ' EndEdit commits a cell that is still being edited. Without it, the value being
                ' typed would not be in Cells(1).Value when guardar reads it.
                gridOpciones.EndEdit()
                Debug.debugg.handleMessage(guardar() & " opción(es) guardada(s).")
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

    End Class

End Namespace
