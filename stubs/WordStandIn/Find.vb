' Stand-in for Microsoft Word's automation interface (Microsoft.Office.Interop.Word), written for
' GarveLin: Find/Replace over the plain text of the active document. Matching is literal (no
' wildcards, no "sounds like", no word forms, no formatting); MatchCase and MatchWholeWord are
' honoured, and Wrap/Forward/Replace work from the Selection's insertion point.
Namespace Microsoft.Office.Interop.Word

    Public Class Find

        Private ReadOnly oWord As Application
        Private ReadOnly oReemplazo As New Replacement()

        Friend Sub New(app As Application)
            oWord = app
        End Sub

        ' The defaults of the Find object. An argument given to Execute counts for that call only.
        Public Property Text As String = ""
        Public Property Forward As Boolean = True
        Public Property Wrap As WdFindWrap = WdFindWrap.wdFindStop
        Public Property MatchCase As Boolean = False
        Public Property MatchWholeWord As Boolean = False
        Public Property MatchWildcards As Boolean = False
        Public Property MatchSoundsLike As Boolean = False
        Public Property MatchAllWordForms As Boolean = False

        ''' <summary>The replacement text used when Execute gets no ReplaceWith.</summary>
        Public ReadOnly Property Replacement As Replacement
            Get
                Return oReemplazo
            End Get
        End Property

        ''' <summary>Plain text has no formatting to search for: nothing to clear.</summary>
        Public Sub ClearFormatting()
        End Sub

        ''' <summary>
        ''' Looks for FindText (else Text) in the active document. Replace: wdReplaceNone (or
        ''' omitted) only finds and moves the insertion point past the match; wdReplaceOne replaces
        ''' the next match; wdReplaceAll replaces every match (the whole document with
        ''' wdFindContinue, otherwise from the insertion point on). The new text is ReplaceWith
        ''' (else Replacement.Text). Returns whether anything was found.
        ''' </summary>
        Public Function Execute(Optional FindText As Object = Nothing,
                                Optional MatchCase As Object = Nothing,
                                Optional MatchWholeWord As Object = Nothing,
                                Optional MatchWildcards As Object = Nothing,
                                Optional MatchSoundsLike As Object = Nothing,
                                Optional MatchAllWordForms As Object = Nothing,
                                Optional Forward As Object = Nothing,
                                Optional Wrap As Object = Nothing,
                                Optional ReplaceWith As Object = Nothing,
                                Optional Replace As Object = Nothing) As Boolean

            Dim oDoc As Document = oWord.ActiveDocument
            oDoc.comprobarAbierto()

            Dim buscado As String = aTexto(If(FindText, Me.Text))
            If buscado.Length = 0 Then Return False

            If CBool(If(MatchWildcards, Me.MatchWildcards)) Then
                Throw New NotSupportedException("El sustituto de Word no busca con comodines (MatchWildcards).")
            End If

            Dim comparacion As StringComparison = If(CBool(If(MatchCase, Me.MatchCase)),
                                                     StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim palabraEntera As Boolean = CBool(If(MatchWholeWord, Me.MatchWholeWord))
            Dim haciaAdelante As Boolean = CBool(If(Forward, Me.Forward))
            Dim continuar As Boolean = (CInt(If(Wrap, Me.Wrap)) = WdFindWrap.wdFindContinue)
            Dim modo As Integer = If(Replace Is Nothing, WdReplace.wdReplaceNone, CInt(Replace))
            Dim nuevo As String = aTexto(If(ReplaceWith, Replacement.Text))

            Dim texto As String = oDoc.texto
            Dim posicion As Integer = Math.Min(oDoc.posicion, texto.Length)

            If modo = WdReplace.wdReplaceAll Then
                Dim desde As Integer = 0
                Dim hasta As Integer = texto.Length
                If Not continuar Then
                    If haciaAdelante Then desde = posicion Else hasta = posicion
                End If

                Dim resultado As New System.Text.StringBuilder()
                Dim hallados As Integer = 0
                Dim copiado As Integer = 0
                Dim nuevaPosicion As Integer = posicion
                Dim i As Integer = buscarAdelante(texto, buscado, desde, hasta, comparacion, palabraEntera)
                While i >= 0
                    resultado.Append(texto, copiado, i - copiado)
                    resultado.Append(nuevo)
                    copiado = i + buscado.Length
                    If copiado <= posicion Then nuevaPosicion += nuevo.Length - buscado.Length
                    hallados += 1
                    i = buscarAdelante(texto, buscado, copiado, hasta, comparacion, palabraEntera)
                End While
                If hallados = 0 Then Return False

                resultado.Append(texto, copiado, texto.Length - copiado)
                oDoc.texto = resultado.ToString()
                oDoc.posicion = Math.Max(0, Math.Min(nuevaPosicion, oDoc.texto.Length))
                Return True
            End If

            Dim hallado As Integer
            If haciaAdelante Then
                hallado = buscarAdelante(texto, buscado, posicion, texto.Length, comparacion, palabraEntera)
                If hallado < 0 AndAlso continuar Then hallado = buscarAdelante(texto, buscado, 0, texto.Length, comparacion, palabraEntera)
            Else
                hallado = buscarAtras(texto, buscado, posicion, comparacion, palabraEntera)
                If hallado < 0 AndAlso continuar Then hallado = buscarAtras(texto, buscado, texto.Length, comparacion, palabraEntera)
            End If
            If hallado < 0 Then Return False

            If modo = WdReplace.wdReplaceOne Then
                oDoc.texto = texto.Substring(0, hallado) & nuevo & texto.Substring(hallado + buscado.Length)
                oDoc.posicion = If(haciaAdelante, hallado + nuevo.Length, hallado)
            Else
                oDoc.posicion = If(haciaAdelante, hallado + buscado.Length, hallado)
            End If
            Return True
        End Function

        ' First match that starts at or after desde and ends at or before hasta, or -1.
        Private Shared Function buscarAdelante(texto As String, buscado As String, desde As Integer, hasta As Integer,
                                               comparacion As StringComparison, palabraEntera As Boolean) As Integer
            Dim i As Integer = desde
            While i <= hasta - buscado.Length
                i = texto.IndexOf(buscado, i, comparacion)
                If i < 0 OrElse i + buscado.Length > hasta Then Return -1
                If Not palabraEntera OrElse esPalabraEntera(texto, i, buscado.Length) Then Return i
                i += 1
            End While
            Return -1
        End Function

        ' Last match that ends at or before hasta, or -1.
        Private Shared Function buscarAtras(texto As String, buscado As String, hasta As Integer,
                                            comparacion As StringComparison, palabraEntera As Boolean) As Integer
            Dim i As Integer = hasta - buscado.Length
            While i >= 0
                i = texto.LastIndexOf(buscado, i + buscado.Length - 1, i + buscado.Length, comparacion)
                If i < 0 Then Return -1
                If Not palabraEntera OrElse esPalabraEntera(texto, i, buscado.Length) Then Return i
                i -= 1
            End While
            Return -1
        End Function

        ' A whole word has no letter or digit right before or right after it.
        Private Shared Function esPalabraEntera(texto As String, inicio As Integer, largo As Integer) As Boolean
            If inicio > 0 AndAlso Char.IsLetterOrDigit(texto(inicio - 1)) Then Return False
            Dim fin As Integer = inicio + largo
            If fin < texto.Length AndAlso Char.IsLetterOrDigit(texto(fin)) Then Return False
            Return True
        End Function

        Private Shared Function aTexto(valor As Object) As String
            If valor Is Nothing OrElse TypeOf valor Is DBNull Then Return ""
            Return CStr(valor)
        End Function

    End Class

    ''' <summary>Find.Replacement: the replacement text (formatting is not kept in plain text).</summary>
    Public Class Replacement

        Public Property Text As String = ""

        Public Sub ClearFormatting()
        End Sub

    End Class

End Namespace
