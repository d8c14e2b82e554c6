Namespace Global.Config

    ''' <summary>Las cifras en letras, en español, para los contratos y documentos.</summary>
    Public Class spellNumber

        Private Shared ReadOnly unidades() As String = {"cero", "uno", "dos", "tres", "cuatro", "cinco", "seis", "siete", "ocho", "nueve",
                                                        "diez", "once", "doce", "trece", "catorce", "quince", "dieciséis", "diecisiete", "dieciocho", "diecinueve",
                                                        "veinte", "veintiuno", "veintidós", "veintitrés", "veinticuatro", "veinticinco", "veintiséis", "veintisiete", "veintiocho", "veintinueve"}
        Private Shared ReadOnly decenas() As String = {"", "", "", "treinta", "cuarenta", "cincuenta", "sesenta", "setenta", "ochenta", "noventa"}
        Private Shared ReadOnly centenas() As String = {"", "ciento", "doscientos", "trescientos", "cuatrocientos", "quinientos", "seiscientos", "setecientos", "ochocientos", "novecientos"}

        ''' <summary>
        ''' La cifra en letras seguida de un espacio (los llamadores le pegan la moneda o "("): 1250.5
        ''' da "mil doscientos cincuenta con 50/100 ". Acepta un número o un texto con la cifra
        ''' escrita en la cultura del hilo (con o sin separadores de miles).
        ''' </summary>
        Public Shared Function readNumber(valor As Object) As String
            Dim cifra As Decimal
            If TypeOf valor Is String Then
                cifra = Decimal.Parse(CStr(valor), Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture)
            Else
                cifra = Convert.ToDecimal(valor)
            End If

            Dim texto As String = ""
            If cifra < 0 Then
                texto = "menos "
                cifra = -cifra
            End If

            Dim entero As Decimal = Decimal.Truncate(cifra)
            texto &= enLetras(entero)

            ' Los decimales van como fracción: dos cifras sobre 100, o las que tenga.
            Dim fraccion As Decimal = cifra - entero
            If fraccion > 0 Then
                Dim digitos As String = fraccion.ToString(Globalization.CultureInfo.InvariantCulture).Substring(2).TrimEnd("0"c)
                If digitos.Length = 1 Then digitos &= "0"
                texto &= " con " & digitos & "/1" & New String("0"c, digitos.Length)
            End If

            Return texto & " "
        End Function

        ''' <summary>Un entero no negativo en letras ("un millón", "veintiún mil", "ciento uno").</summary>
        Public Shared Function enLetras(numero As Decimal) As String
            If numero = 0 Then Return "cero"

            Dim partes As New List(Of String)
            Dim billones As Decimal = Decimal.Truncate(numero / 1000000000000D)
            Dim millones As Decimal = Decimal.Truncate((numero Mod 1000000000000D) / 1000000D)
            Dim miles As Integer = CInt(Decimal.Truncate((numero Mod 1000000D) / 1000D))
            Dim resto As Integer = CInt(numero Mod 1000D)

            If billones > 0 Then partes.Add(If(billones = 1, "un billón", apocopar(enLetras(billones)) & " billones"))
            If millones > 0 Then partes.Add(If(millones = 1, "un millón", apocopar(enLetras(millones)) & " millones"))
            If miles > 0 Then partes.Add(If(miles = 1, "mil", apocopar(centenasEnLetras(miles)) & " mil"))
            If resto > 0 Then partes.Add(centenasEnLetras(resto))

            Return String.Join(" ", partes)
        End Function

        ' De 1 a 999.
        Private Shared Function centenasEnLetras(numero As Integer) As String
            If numero = 100 Then Return "cien"
            Dim c As Integer = numero \ 100
            Dim d As Integer = numero Mod 100
            Dim texto As String = centenas(c)
            If d > 0 Then
                Dim dec As String
                If d < 30 Then
                    dec = unidades(d)
                Else
                    dec = decenas(d \ 10)
                    If d Mod 10 > 0 Then dec &= " y " & unidades(d Mod 10)
                End If
                texto = If(texto = "", dec, texto & " " & dec)
            End If
            Return texto
        End Function

        ' Delante de "mil" y "millones", "uno" se dice "un" ("veintiún mil", "treinta y un millones").
        Private Shared Function apocopar(texto As String) As String
            If texto.EndsWith("veintiuno") Then Return texto.Substring(0, texto.Length - 9) & "veintiún"
            If texto.EndsWith("uno") Then Return texto.Substring(0, texto.Length - 3) & "un"
            Return texto
        End Function

    End Class

End Namespace
