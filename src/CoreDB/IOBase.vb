Namespace Global.CoreDB

    ''' <summary>Las carpetas de archivos del programa: los modelos de documentos y las carpetas de datos.</summary>
    Public Class IOBase

        ''' <summary>
        ''' La carpeta de los modelos (Plantillas, junto al programa). Los llamadores le añaden
        ''' subcarpetas con "\" ("\Actos"): Mono las lee con MONO_IOMAP=all, y rutaLocal las
        ''' convierte donde el programa abre el archivo.
        ''' </summary>
        Public Shared ReadOnly Property templateDir As String
            Get
                Return IO.Path.Combine(IO.Path.GetDirectoryName(GetType(IOBase).Assembly.Location), "Plantillas")
            End Get
        End Property

        ''' <summary>Una ruta escrita con "\" o "/" en la forma del sistema (en Linux, con "/").</summary>
        Public Shared Function rutaLocal(ruta As String) As String
            If ruta Is Nothing Then Return Nothing
            Return ruta.Replace("\"c, IO.Path.DirectorySeparatorChar).Replace("/"c, IO.Path.DirectorySeparatorChar)
        End Function

        ''' <summary>La carpeta dentro de la carpeta de datos (la crea si no existe).</summary>
        Public Shared Function carpetaDeDatos(ParamArray partes() As String) As String
            Dim ruta As String = rutaLocal(Config.curConf.dataDir)
            For Each parte As String In partes
                ruta = IO.Path.Combine(ruta, nombreDeArchivo(parte))
            Next
            IO.Directory.CreateDirectory(ruta)
            Return ruta
        End Function

        ''' <summary>Un texto sin los caracteres que no caben en un nombre de archivo o carpeta.</summary>
        Public Shared Function nombreDeArchivo(texto As String) As String
            Dim limpio As String = texto
            For Each c As Char In IO.Path.GetInvalidFileNameChars().Concat({"\"c, "/"c, ":"c, "*"c, "?"c, """"c, "<"c, ">"c, "|"c})
                limpio = limpio.Replace(c, "-"c)
            Next
            Return limpio.Trim
        End Function

    End Class

End Namespace
