' Stand-in for Microsoft Word's automation interface (Microsoft.Office.Interop.Word), written for
' GarveLin: one document, held as plain text. Save/SaveAs write that text (UTF-8) whatever the
' file's extension (.doc, .docx, ...); PrintOut writes a copy into Application.printFolder.
Imports System.Text

Namespace Microsoft.Office.Interop.Word

    Public Class Document

        Private ReadOnly oWord As Application
        Private rutaArchivo As String
        Private ReadOnly nombreNuevo As String
        Private cerrado As Boolean = False

        ''' <summary>The whole text of the document.</summary>
        Friend texto As String

        ''' <summary>The insertion point of the Selection in this document (0 = start).</summary>
        Friend posicion As Integer = 0

        Friend Sub New(app As Application, textoInicial As String, ruta As String, nombre As String)
            oWord = app
            texto = If(textoInicial, "")
            rutaArchivo = ruta
            nombreNuevo = nombre
        End Sub

        ''' <summary>The file's path, or the document's name while it has no file.</summary>
        Public ReadOnly Property FullName As String
            Get
                Return If(rutaArchivo, nombreNuevo)
            End Get
        End Property

        ''' <summary>The file name without its folder ("\" and "/" both count as separators).</summary>
        Public ReadOnly Property Name As String
            Get
                If rutaArchivo Is Nothing Then Return nombreNuevo
                Return soloNombre(rutaArchivo)
            End Get
        End Property

        ''' <summary>The whole document; Content.Text reads and writes all of its text.</summary>
        Public ReadOnly Property Content As Range
            Get
                comprobarAbierto()
                Return New Range(Me, 0, 0, True)
            End Get
        End Property

        ''' <summary>A part of the text from Start to End (character positions); the whole text without them.</summary>
        Public Function Range(Optional Start As Object = Nothing, Optional [End] As Object = Nothing) As Range
            comprobarAbierto()
            If Start Is Nothing AndAlso [End] Is Nothing Then Return New Range(Me, 0, 0, True)
            Dim desde As Integer = If(Start Is Nothing, 0, CInt(Start))
            Dim hasta As Integer = If([End] Is Nothing, texto.Length, CInt([End]))
            desde = Math.Max(0, Math.Min(desde, texto.Length))
            hasta = Math.Max(desde, Math.Min(hasta, texto.Length))
            Return New Range(Me, desde, hasta, False)
        End Function

        ''' <summary>Writes the text to the document's file. A document made by Documents.Add needs SaveAs first.</summary>
        Public Sub Save()
            comprobarAbierto()
            If rutaArchivo Is Nothing Then
                Throw New InvalidOperationException("El documento " & nombreNuevo & " no tiene archivo todavía: use SaveAs.")
            End If
            escribir(rutaArchivo)
        End Sub

        ''' <summary>Writes the text to FileName (plain UTF-8 text, whatever the extension) and keeps that file as the document's.</summary>
        Public Sub SaveAs(Optional FileName As Object = Nothing)
            comprobarAbierto()
            Dim ruta As String = If(FileName Is Nothing, Nothing, CStr(FileName))
            If Not String.IsNullOrEmpty(ruta) Then rutaArchivo = ruta
            Save()
        End Sub

        ''' <summary>
        ''' "Prints" the document: writes a copy of its text into Application.printFolder, under the
        ''' document's name, adding " (2)", " (3)" ... when a copy of that name is already there.
        ''' </summary>
        Public Sub PrintOut()
            comprobarAbierto()
            Dim carpeta As String = Application.printFolder
            Directory.CreateDirectory(carpeta)

            Dim nombre As String = Name
            Dim destino As String = Path.Combine(carpeta, nombre)
            Dim n As Integer = 1
            While File.Exists(destino)
                n += 1
                destino = Path.Combine(carpeta, Path.GetFileNameWithoutExtension(nombre) & " (" & n & ")" & Path.GetExtension(nombre))
            End While
            escribir(destino)
        End Sub

        ''' <summary>Closes the document, saving it first when SaveChanges is True.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            If cerrado Then Return
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then Save()
            cerrado = True
            oWord.documentosAbiertos.Remove(Me)
        End Sub

        Friend Sub comprobarAbierto()
            If cerrado Then Throw New InvalidOperationException("El documento " & Name & " ya está cerrado.")
        End Sub

        Private Sub escribir(ruta As String)
            File.WriteAllText(ruta, texto, New UTF8Encoding(False))
        End Sub

        Private Shared Function soloNombre(ruta As String) As String
            Dim corte As Integer = Math.Max(ruta.LastIndexOf("\"c), ruta.LastIndexOf("/"c))
            Return ruta.Substring(corte + 1)
        End Function

    End Class

End Namespace
