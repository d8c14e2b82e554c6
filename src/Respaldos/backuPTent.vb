Imports System.IO
Imports Npgsql
Imports Config

Namespace Global.Respaldos

    ''' <summary>
    ''' Respaldo y restauración de la base de datos de la empresa. El respaldo es un archivo de
    ''' texto con los datos de cada tabla (COPY ... FROM stdin, como los escribe pg_dump): lo hace
    ''' pg_dump cuando está en el PATH; si no, Npgsql escribe el mismo formato. La restauración
    ''' vacía las tablas y carga el archivo, venga de donde venga.
    ''' </summary>
    Public Class backuPTent

        Public Event respaldoTerminado(archivo As String)

        ''' <summary>La carpeta de los respaldos de la empresa, dentro de la carpeta de datos.</summary>
        Public Shared ReadOnly Property carpetaDeRespaldos As String
            Get
                Return Path.Combine(curConf.dataDir, "Respaldos")
            End Get
        End Property

        ''' <summary>Los respaldos creados, el más reciente primero.</summary>
        Public Shared Function respaldosCreados() As String()
            If Not Directory.Exists(carpetaDeRespaldos) Then Return New String() {}
            Return Directory.GetFiles(carpetaDeRespaldos, "*.sql").OrderByDescending(Function(archivo) File.GetLastWriteTimeUtc(archivo)).ThenByDescending(Function(archivo) archivo).ToArray
        End Function

        ''' <summary>Respalda la base de datos de la empresa en la carpeta dada (o la de respaldos); devuelve el archivo.</summary>
        Public Function respaldar(Optional carpeta As String = Nothing) As String
            If String.IsNullOrEmpty(carpeta) Then carpeta = carpetaDeRespaldos
            Directory.CreateDirectory(carpeta)
            Dim archivo As String = Path.Combine(carpeta, curConf.baseDeDatos & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".sql")
            Dim n As Integer = 1
            While File.Exists(archivo)
                archivo = Path.Combine(carpeta, curConf.baseDeDatos & "_" & Now.ToString("yyyyMMdd_HHmmss") & "_" & n & ".sql")
                n += 1
            End While
            If Not respaldarConPgDump(archivo) Then respaldarConCopy(archivo)
            RaiseEvent respaldoTerminado(archivo)
            Return archivo
        End Function

        ''' <summary>pg_dump, si está en el PATH: sólo los datos, en el formato COPY.</summary>
        Private Function respaldarConPgDump(archivo As String) As Boolean
            Dim pgDump As String = buscarEnPath("pg_dump")
            If pgDump Is Nothing Then Return False
            Dim oInfo As New ProcessStartInfo(pgDump) With {.UseShellExecute = False, .RedirectStandardError = True, .CreateNoWindow = True}
            oInfo.Arguments = "--data-only --no-owner --schema=public -h """ & curConf.servidorDB & """ -p " & curConf.puertoDB & " -U """ & curConf.usuarioDB & """ -f """ & archivo & """ """ & curConf.baseDeDatos & """"
            If curConf.claveDB <> "" Then oInfo.EnvironmentVariables("PGPASSWORD") = curConf.claveDB
            Using oProceso As Process = Process.Start(oInfo)
                Dim errores As String = oProceso.StandardError.ReadToEnd()
                oProceso.WaitForExit()
                If oProceso.ExitCode = 0 Then Return True
                Debug.debugg.handleMessage("pg_dump no pudo respaldar (" & errores.Trim & "); se respalda con Npgsql.", "Respaldos", False, False)
            End Using
            If File.Exists(archivo) Then File.Delete(archivo)
            Return False
        End Function

        Private Shared Function buscarEnPath(programa As String) As String
            For Each carpeta As String In If(Environment.GetEnvironmentVariable("PATH"), "").Split(Path.PathSeparator)
                If carpeta = "" Then Continue For
                For Each nombre As String In {programa, programa & ".exe"}
                    If File.Exists(Path.Combine(carpeta, nombre)) Then Return Path.Combine(carpeta, nombre)
                Next
            Next
            Return Nothing
        End Function

        ''' <summary>Las tablas del esquema public, en orden de nombre.</summary>
        Private Shared Function tablas(oConexion As NpgsqlConnection) As List(Of String)
            Dim oTablas As New List(Of String)
            Using oLector As NpgsqlDataReader = New NpgsqlCommand("SELECT tablename FROM pg_tables WHERE schemaname = 'public' ORDER BY tablename", oConexion).ExecuteReader()
                While oLector.Read()
                    oTablas.Add(oLector.GetString(0))
                End While
            End Using
            Return oTablas
        End Function

        ''' <summary>Sin pg_dump: COPY de cada tabla y el valor de cada secuencia, escritos por Npgsql.</summary>
        Private Sub respaldarConCopy(archivo As String)
            Using oConexion As New NpgsqlConnection(CoreDB.DataBase.cadenaDeConexion()), oEscritor As New StreamWriter(archivo, False, New Text.UTF8Encoding(False))
                oConexion.Open()
                oEscritor.Write("-- Respaldo de " & curConf.baseDeDatos & " (" & Now.ToString("s") & ")" & vbLf)
                For Each tabla As String In tablas(oConexion)
                    Dim columnas As New List(Of String)
                    Using oColumnas As New NpgsqlCommand("SELECT quote_ident(column_name) FROM information_schema.columns WHERE table_schema = 'public' AND table_name = @p0 ORDER BY ordinal_position", oConexion)
                        oColumnas.Parameters.AddWithValue("p0", tabla)
                        Using oLector As NpgsqlDataReader = oColumnas.ExecuteReader()
                            While oLector.Read()
                                columnas.Add(oLector.GetString(0))
                            End While
                        End Using
                    End Using
                    Dim nombre As String = CStr(New NpgsqlCommand("SELECT quote_ident('" & tabla.Replace("'", "''") & "')", oConexion).ExecuteScalar())
                    oEscritor.Write(vbLf & "COPY public." & nombre & " (" & String.Join(", ", columnas) & ") FROM stdin;" & vbLf)
                    Using oLector As TextReader = oConexion.BeginTextExport("COPY public." & nombre & " (" & String.Join(", ", columnas) & ") TO STDOUT")
                        oEscritor.Write(oLector.ReadToEnd())
                    End Using
                    oEscritor.Write("\." & vbLf)
                Next
                Using oSecuencias As NpgsqlDataReader = New NpgsqlCommand("SELECT format('SELECT pg_catalog.setval(%L, %s, %s);', quote_ident(schemaname) || '.' || quote_ident(sequencename), COALESCE(last_value, 1), last_value IS NOT NULL) FROM pg_sequences WHERE schemaname = 'public'", oConexion).ExecuteReader()
                    oEscritor.Write(vbLf)
                    While oSecuencias.Read()
                        oEscritor.Write(oSecuencias.GetString(0) & vbLf)
                    End While
                End Using
            End Using
        End Sub

        ''' <summary>Sube el respaldo a la carpeta del servidor FTP de la configuración; devuelve su dirección.</summary>
        Public Function subirPorFTP(archivo As String) As String
            Dim remoto As String = curConf.carpetaFTP.TrimEnd("/"c) & "/" & Path.GetFileName(archivo)
            Using oFtp As New FluentFTP.FtpClient(curConf.servidorFTP, curConf.usuarioFTP, curConf.claveFTP, curConf.puertoFTP)
                oFtp.Connect()
                If oFtp.UploadFile(archivo, remoto, FluentFTP.FtpRemoteExists.Overwrite, True) <> FluentFTP.FtpStatus.Success Then
                    Throw New IOException("El servidor FTP " & curConf.servidorFTP & " no recibió el respaldo.")
                End If
                oFtp.Disconnect()
            End Using
            Return "ftp://" & curConf.servidorFTP & ":" & curConf.puertoFTP & remoto
        End Function

        ''' <summary>
        ''' Vacía las tablas de la empresa y carga el respaldo: los bloques COPY por Npgsql, las
        ''' demás sentencias (SET, setval) una por una. Todo en una transacción.
        ''' </summary>
        Public Sub restaurar(archivo As String)
            If Not File.Exists(archivo) Then Throw New FileNotFoundException("No existe el respaldo " & archivo & ".", archivo)
            Using oConexion As New NpgsqlConnection(CoreDB.DataBase.cadenaDeConexion())
                oConexion.Open()
                Using oTransaccion As NpgsqlTransaction = oConexion.BeginTransaction()
                    ' Sin disparadores ni llaves foráneas mientras se cargan las tablas en cualquier orden.
                    Call New NpgsqlCommand("SET LOCAL session_replication_role = replica", oConexion, oTransaccion).ExecuteNonQuery()
                    Dim oTablas As List(Of String) = tablas(oConexion)
                    If oTablas.Count > 0 Then
                        Call New NpgsqlCommand("TRUNCATE " & String.Join(", ", oTablas.Select(Function(t) "public.""" & t.Replace("""", """""") & """")) & " RESTART IDENTITY", oConexion, oTransaccion).ExecuteNonQuery()
                    End If
                    Dim sentencia As New Text.StringBuilder
                    Using oLector As New StreamReader(archivo, Text.Encoding.UTF8)
                        Dim linea As String = oLector.ReadLine()
                        While linea IsNot Nothing
                            If sentencia.Length = 0 AndAlso linea.StartsWith("COPY ") AndAlso linea.EndsWith(" FROM stdin;") Then
                                Using oEscritor As TextWriter = oConexion.BeginTextImport(linea.Substring(0, linea.Length - 1))
                                    linea = oLector.ReadLine()
                                    While linea IsNot Nothing AndAlso linea <> "\."
                                        oEscritor.Write(linea & vbLf)
                                        linea = oLector.ReadLine()
                                    End While
                                End Using
                            ElseIf sentencia.Length = 0 AndAlso linea.StartsWith("\") Then
                                ' Las órdenes de psql que pg_dump escribe (\restrict, \unrestrict) no son SQL.
                            ElseIf sentencia.Length > 0 OrElse (linea.Trim <> "" AndAlso Not linea.StartsWith("--")) Then
                                sentencia.Append(linea).Append(vbLf)
                                If linea.TrimEnd.EndsWith(";") Then
                                    ' pg_dump vacía el search_path; la sesión lo recupera al terminar la transacción.
                                    Call New NpgsqlCommand(sentencia.ToString, oConexion, oTransaccion).ExecuteNonQuery()
                                    sentencia.Clear()
                                End If
                            End If
                            linea = oLector.ReadLine()
                        End While
                    End Using
                    oTransaccion.Commit()
                End Using
            End Using
        End Sub

    End Class

End Namespace
