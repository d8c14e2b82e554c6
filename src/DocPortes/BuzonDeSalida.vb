' Sustituto (stand-in) del servicio de WhatsApp / SMS: aquí no hay WhatsApp Desktop ni pasarela de
' SMS. Cada mensaje que el programa enviaría queda como un archivo de texto en la carpeta de salida
' (Config.curConf.outboxDir, por omisión <dataDir>\Salida): una línea "Para:", una "Vía:", una
' "Fecha:", una "Adjunto:" cuando lleva un archivo (que se copia junto al mensaje) y el texto.
Namespace Global.DocPortes

    ''' <summary>El buzón de salida que recibe los mensajes de WhatsApp y SMS (sustituto del servicio).</summary>
    Public Class BuzonDeSalida

        ''' <summary>La carpeta de salida (la crea si no existe).</summary>
        Public Shared Function carpeta() As String
            Dim ruta As String = CoreDB.IOBase.rutaLocal(Config.curConf.outboxDir)
            IO.Directory.CreateDirectory(ruta)
            Return ruta
        End Function

        ''' <summary>
        ''' Deja el mensaje en la carpeta de salida y devuelve la ruta del archivo. El número de
        ''' teléfono es obligatorio; el adjunto, si lo hay, debe existir.
        ''' </summary>
        Public Shared Function enviar(via As String, telefono As String, mensaje As String, Optional adjunto As String = Nothing) As String
            If String.IsNullOrWhiteSpace(telefono) Then
                Throw New ArgumentException("El mensaje no tiene número de teléfono de destino.")
            End If

            Dim destino As String = carpeta()
            Dim nombre As String = Format(Now, "yyyyMMdd-HHmmss-fff") & " " & via & " " & CoreDB.IOBase.nombreDeArchivo(telefono)
            Dim ruta As String = IO.Path.Combine(destino, nombre & ".txt")
            Dim n As Integer = 1
            While IO.File.Exists(ruta)
                n += 1
                ruta = IO.Path.Combine(destino, nombre & " (" & n & ").txt")
            End While

            Dim texto As New Text.StringBuilder
            texto.AppendLine("Para: " & telefono)
            texto.AppendLine("Vía: " & via)
            texto.AppendLine("Fecha: " & Format(Now, "yyyy-MM-dd HH:mm:ss"))
            If Not String.IsNullOrEmpty(adjunto) Then
                Dim origen As String = CoreDB.IOBase.rutaLocal(adjunto)
                If Not IO.File.Exists(origen) Then Throw New IO.FileNotFoundException("No se encuentra el archivo que se iba a enviar: " & adjunto, adjunto)
                Dim copia As String = IO.Path.ChangeExtension(ruta, Nothing) & " - " & IO.Path.GetFileName(origen)
                IO.File.Copy(origen, copia, True)
                texto.AppendLine("Adjunto: " & IO.Path.GetFileName(copia))
            End If
            texto.AppendLine()
            texto.AppendLine(If(mensaje, ""))

            IO.File.WriteAllText(ruta, texto.ToString, New Text.UTF8Encoding(False))
            Return ruta
        End Function

    End Class

End Namespace
