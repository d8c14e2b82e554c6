' Stand-in for Microsoft Word's automation interface (Microsoft.Office.Interop.Word), written for
' GarveLin: the open documents of an Application. Open and Add read a plain UTF-8 text file.
Namespace Microsoft.Office.Interop.Word

    Public Class Documents

        Private ReadOnly oWord As Application
        Friend ReadOnly lista As New List(Of Document)
        Private contadorNuevos As Integer = 0

        Friend Sub New(app As Application)
            oWord = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return lista.Count
            End Get
        End Property

        ''' <summary>
        ''' Opens the text file FileName. Save writes back to the same file. The document becomes
        ''' the active one, with its insertion point at the start.
        ''' </summary>
        Public Function Open(FileName As Object) As Document
            Dim ruta As String = CStr(FileName)
            If String.IsNullOrEmpty(ruta) Then Throw New ArgumentException("Falta el nombre del archivo.", "FileName")
            If Not File.Exists(ruta) Then Throw New FileNotFoundException("Word no encuentra el archivo " & ruta & ".", ruta)

            Dim oDoc As New Document(oWord, File.ReadAllText(ruta), ruta, Nothing)
            lista.Add(oDoc)
            Return oDoc
        End Function

        ''' <summary>
        ''' Creates a new document with the text of the template file (empty without a template).
        ''' It has no file until SaveAs names one.
        ''' </summary>
        Public Function Add(Optional Template As Object = Nothing) As Document
            Dim texto As String = ""
            Dim plantilla As String = If(Template Is Nothing, Nothing, CStr(Template))
            If Not String.IsNullOrEmpty(plantilla) Then
                If Not File.Exists(plantilla) Then Throw New FileNotFoundException("Word no encuentra la plantilla " & plantilla & ".", plantilla)
                texto = File.ReadAllText(plantilla)
            End If

            contadorNuevos += 1
            Dim oDoc As New Document(oWord, texto, Nothing, "Documento" & contadorNuevos)
            lista.Add(oDoc)
            Return oDoc
        End Function

    End Class

End Namespace
