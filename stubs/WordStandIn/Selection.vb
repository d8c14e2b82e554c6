' Stand-in for Microsoft Word's automation interface (Microsoft.Office.Interop.Word), written for
' GarveLin: the Selection, i.e. the insertion point in the active document, with its Find.
Namespace Microsoft.Office.Interop.Word

    Public Class Selection

        Private ReadOnly oWord As Application
        Private ReadOnly oFind As Find

        Friend Sub New(app As Application)
            oWord = app
            oFind = New Find(app)
        End Sub

        ''' <summary>Search and replace in the active document, starting at the insertion point.</summary>
        Public ReadOnly Property Find As Find
            Get
                Return oFind
            End Get
        End Property

        ''' <summary>Adds Text at the end of the active document and leaves the insertion point after it.</summary>
        Public Sub TypeText(Text As String)
            Dim oDoc As Document = oWord.ActiveDocument
            oDoc.texto &= If(Text, "")
            oDoc.posicion = oDoc.texto.Length
        End Sub

    End Class

End Namespace
