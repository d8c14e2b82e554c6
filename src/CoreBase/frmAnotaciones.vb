Imports Config
Imports coreTypes

Namespace Global.CoreBase

    ''' <summary>Escribe una anotación (seguimiento) sobre un préstamo o una cuenta y la guarda con oLoans.guardarAnotaciones.</summary>
    Public Class frmAnotaciones
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Holds the note. Only its trimmed text is saved.
        ''' </summary>
        Public WithEvents txtNotas As New TextBox
        Friend WithEvents lblTitulo As New Label
        Friend WithEvents btnGuardar As New Button
        Friend WithEvents btnCerrar As New Button

        ' La ventana principal se toma como Object: su oLoans se alcanza al guardar.
        Private oPTent As Object
        ''' <summary>
        ''' itemID, tituladoID, empleadoID and tipoDeSeguimiento are all set by notasMode. Until it
        ''' runs, itemID is Nothing and loadNotes returns False.
        ''' </summary>
        Private itemID As String
        Private tituladoID As String
        Private empleadoID As Integer
        Private tipoDeSeguimiento As tipoDeSeguimientos

        Public Sub New()
            Me.Text = "Anotaciones"
            Me.FormBorderStyle = FormBorderStyle.Sizable
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(440, 264)
            lblTitulo.SetBounds(8, 8, 424, 20)
            txtNotas.Multiline = True
            txtNotas.ScrollBars = ScrollBars.Vertical
            txtNotas.SetBounds(8, 30, 424, 190)
            ' Anchored on all four sides so the text area grows with the sizable form, while the
            ' buttons stay at the lower right.
            txtNotas.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            btnGuardar.Text = "Guardar"
            btnCerrar.Text = "Cerrar"
            btnGuardar.SetBounds(250, 228, 86, 28)
            btnCerrar.SetBounds(346, 228, 86, 28)
            btnGuardar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            btnCerrar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            Me.Controls.AddRange(New Control() {lblTitulo, txtNotas, btnGuardar, btnCerrar})
            ' Esc closes without saving.
            Me.CancelButton = btnCerrar
        End Sub

        ''' <summary>Prepara la anotación del préstamo o de la cuenta itemID, del cliente tituladoID.</summary>
        Public Sub notasMode(itemID As String, tituladoID As String, empleadoID As Integer, tipoDeSeguimiento As tipoDeSeguimientos, oPTent As Form)
            Me.itemID = itemID
            Me.tituladoID = tituladoID
            Me.empleadoID = empleadoID
            Me.tipoDeSeguimiento = tipoDeSeguimiento
            Me.oPTent = oPTent
            ' The window passed in also becomes this form's Owner, so the dialog stays above it.
            Me.Owner = oPTent
            ' Only Ahorros is titled as an account. Every other tipoDeSeguimiento is titled as a
            ' loan.
            If tipoDeSeguimiento = tipoDeSeguimientos.Ahorros Then
                lblTitulo.Text = "Anotación de la cuenta " & itemID
            Else
                lblTitulo.Text = "Anotación del préstamo " & itemID
            End If
        End Sub

        ''' <summary>True cuando la anotación está lista para escribirse (notasMode recibió a qué pertenece).</summary>
        Public Function loadNotes() As Boolean
            ' Needs both a non-empty itemID and a main window, since saving reaches oLoans through
            ' oPTent.
            Return Not String.IsNullOrEmpty(itemID) AndAlso Not IsNothing(oPTent)
        End Function

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            Try
                ' Blank or whitespace-only notes are rejected with a message, and nothing is
                ' saved.
                If txtNotas.Text.Trim = "" Then
                    Debug.debugg.handleMessage("La anotación está vacía.")
                    Exit Sub
                End If
                Dim clienteID As Integer = 0
                ' A tituladoID that is not an integer leaves clienteID at 0.
                Integer.TryParse(tituladoID, clienteID)
                ' Mismo orden de argumentos que las anotaciones de cambio de estado de LoanControl.Retiros.
                oPTent.oLoans.guardarAnotaciones(txtNotas.Text.Trim, itemID, 0, clienteID, oPTent.oLoans.currentTime, False, Nothing, False, Nothing, Nothing, True)
                ' OK tells the caller the note was saved. If an exception is logged instead, the
                ' form stays open with the text intact.
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Me.Close()
        End Sub

    End Class

End Namespace
