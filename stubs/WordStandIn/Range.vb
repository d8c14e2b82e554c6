' Stand-in for Microsoft Word's automation interface (Microsoft.Office.Interop.Word), written for
' GarveLin: a part of a document's text (Document.Content is the whole of it).
Namespace Microsoft.Office.Interop.Word

    Public Class Range

        Private ReadOnly oDoc As Document
        Private ReadOnly todoElTexto As Boolean
        Private desde As Integer
        Private hasta As Integer

        Friend Sub New(documento As Document, inicio As Integer, fin As Integer, completo As Boolean)
            oDoc = documento
            desde = inicio
            hasta = fin
            todoElTexto = completo
        End Sub

        ''' <summary>The text of the range. Setting it replaces that part of the document.</summary>
        Public Property Text As String
            Get
                oDoc.comprobarAbierto()
                If todoElTexto Then Return oDoc.texto
                ajustar()
                Return oDoc.texto.Substring(desde, hasta - desde)
            End Get
            Set(value As String)
                oDoc.comprobarAbierto()
                Dim nuevo As String = If(value, "")
                If todoElTexto Then
                    oDoc.texto = nuevo
                Else
                    ajustar()
                    oDoc.texto = oDoc.texto.Substring(0, desde) & nuevo & oDoc.texto.Substring(hasta)
                    hasta = desde + nuevo.Length
                End If
                oDoc.posicion = Math.Min(oDoc.posicion, oDoc.texto.Length)
            End Set
        End Property

        ''' <summary>Adds Text right after the range (for Content, at the end of the document); the range grows to include it.</summary>
        Public Sub InsertAfter(Text As String)
            oDoc.comprobarAbierto()
            Dim nuevo As String = If(Text, "")
            If todoElTexto Then
                oDoc.texto &= nuevo
            Else
                ajustar()
                oDoc.texto = oDoc.texto.Substring(0, hasta) & nuevo & oDoc.texto.Substring(hasta)
                If oDoc.posicion > hasta Then oDoc.posicion += nuevo.Length
                hasta += nuevo.Length
            End If
        End Sub

        ' The document's text may have changed through another range: keep the bounds inside it.
        Private Sub ajustar()
            desde = Math.Max(0, Math.Min(desde, oDoc.texto.Length))
            hasta = Math.Max(desde, Math.Min(hasta, oDoc.texto.Length))
        End Sub

    End Class

End Namespace
