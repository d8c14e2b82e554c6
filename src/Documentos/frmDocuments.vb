Imports coreTypes

Namespace Global.Documentos

    ''' <summary>El editor del modelo de documento de un tipo de acto (Plantillas\Prestamos): se edita el texto y se aplican los cambios.</summary>
    Public Class frmDocuments
        Inherits Form

        ''' <summary>
        ''' Full path of the template file. The constructor reads it once, and Aplicar Cambios
        ''' overwrites it.
        ''' </summary>
        Private ReadOnly rutaDelModelo As String
        Friend WithEvents lblModelo As New Label With {.Dock = DockStyle.Top, .Height = 40}
        Friend WithEvents txtModelo As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill,
                                                         .Font = New Font(FontFamily.GenericMonospace, 9.0F)}
        Friend WithEvents pnlBotones As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
        Friend WithEvents lnkAplicarCambios As New LinkLabel With {.Text = "Aplicar Cambios", .Left = 12, .Top = 12, .AutoSize = True}
        Friend WithEvents cmdCerrar As New Button With {.Text = "&Cerrar", .Width = 80, .Top = 8, .Anchor = AnchorStyles.Top Or AnchorStyles.Right}

        ''' <summary>acto es el texto del tipo de acto ("Contrato De Préstamo", ...), como en el combo del préstamo.</summary>
        Public Sub New(oCoreData As Object, PTent As GarveLin.frmPresTent, modo As DocumentMode, acto As String)
            Dim tipoDeActo As TipoDeActo = TipoDeActo.Prestamo
            ' Spaces are removed and the name is matched ignoring case, so "Contrato De Préstamo"
            ' is parsed as "ContratoDePréstamo". An empty acto means Prestamo. A name with no
            ' matching member makes Enum.Parse throw from the constructor.
            If Not String.IsNullOrWhiteSpace(acto) Then tipoDeActo = CType([Enum].Parse(GetType(TipoDeActo), acto.Replace(" ", ""), True), TipoDeActo)
            ' The template is looked up as the notarial contract for that act, under
            ' IOBase.templateDir.
            rutaDelModelo = IO.Path.Combine(CoreDB.IOBase.templateDir, CoreDB.IOBase.rutaLocal(DocPortes.Notificaciones.modelo(tipoDeDocumento.ContratoNotarial, tipoDeActo)))

            Text = "Modelo de Documento - " & DocPortes.Notificaciones.titulo(tipoDeDocumento.ContratoNotarial, tipoDeActo)
            ClientSize = New Size(760, 560)
            lblModelo.Text = rutaDelModelo & vbCrLf & "Los marcadores entre corchetes ([ClienteNombre], [MontoAprobadoLetras], ...) se reemplazan con los datos del préstamo."
            ' Subtracting 92 from the panel's initial width leaves the 80-pixel button 12 pixels
            ' from the panel's right edge. The Right anchor keeps that gap when docking resizes
            ' the panel.
            cmdCerrar.Left = pnlBotones.Width - 92
            pnlBotones.Controls.Add(lnkAplicarCambios)
            pnlBotones.Controls.Add(cmdCerrar)
            ' The Fill text box is added first because docking lays out later-added controls
            ' first. The label and the button panel therefore take their edges, and the text box
            ' gets the remaining space.
            Controls.Add(txtModelo)
            Controls.Add(lblModelo)
            Controls.Add(pnlBotones)
            ' Escape closes the form through cmdCerrar.
            CancelButton = cmdCerrar

            ' Line endings are shown as CRLF. Each LF becomes CRLF, and the CR CRLF that this
            ' produces from an original CRLF is collapsed back. A missing file leaves the editor
            ' empty.
            If IO.File.Exists(rutaDelModelo) Then txtModelo.Text = IO.File.ReadAllText(rutaDelModelo).Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)
        End Sub

        Private Sub lnkAplicarCambios_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAplicarCambios.LinkClicked
            Try
                ' Creating the folder first lets the save succeed when the template folder does
                ' not exist yet.
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(rutaDelModelo))
                ' The file is rewritten whole with LF line endings and UTF-8 without a byte order
                ' mark, reversing the conversion done on loading.
                IO.File.WriteAllText(rutaDelModelo, txtModelo.Text.Replace(vbCrLf, vbLf), New Text.UTF8Encoding(False))
                Debug.debugg.handleMessage("Los cambios al modelo se guardaron en " & rutaDelModelo & ".")
            Catch ex As Exception
                ' A failed save is logged and shown. The editor keeps its text, so the change can
                ' be applied again.
                Debug.debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub cmdCerrar_Click(sender As Object, e As EventArgs) Handles cmdCerrar.Click
            Close()
        End Sub

        Public Sub destroy()
            Dispose()
        End Sub

    End Class

End Namespace
