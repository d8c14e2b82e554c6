Imports System.IO
Imports Npgsql

Namespace Global.CoreDB

    ''' <summary>
    ''' La base de datos de la empresa corriente (PostgreSQL). El servidor, el puerto, el usuario y
    ''' la base de datos son configuraciones de la empresa (Config.curConf).
    ''' </summary>
    Public Class DataBase

        Public Event hideSplash()

        Public oConfig As New Config.curConf
        Public presTentConnect As System.Data.Common.DbConnection
        Public spParametrosTA As New spParametrosTableAdapter
        Public spVersionesTA As New PresTentDSTableAdapters.spVersionesTableAdapter
        Public spVersionesTable As PresTentDS.spVersionesDataTable
        Public spVersionRow As PresTentDS.spVersionesRow
        Public spUsuariosTA As New PresTentDSTableAdapters.spUsuariosTableAdapter
        Public spEmpleadosTA As New RecursosHDSTableAdapters.spEmpleadosTableAdapter
        Public spInstalacionTA As New PresTentDSTableAdapters.spInstalacionTableAdapter

        Public Sub New()
            cargarInstalacion()
        End Sub

        Public Shared Function cadenaDeConexion(Optional baseDeDatos As String = Nothing) As String
            Dim oBuilder As New NpgsqlConnectionStringBuilder()
            oBuilder.Host = Config.curConf.servidorDB
            oBuilder.Port = Config.curConf.puertoDB
            oBuilder.Username = Config.curConf.usuarioDB
            If Config.curConf.claveDB <> "" Then oBuilder.Password = Config.curConf.claveDB
            oBuilder.Database = If(baseDeDatos, Config.curConf.baseDeDatos)
            oBuilder.Pooling = False
            Return oBuilder.ConnectionString
        End Function

        Public ReadOnly Property retrievePresTentConString As String
            Get
                Return cadenaDeConexion()
            End Get
        End Property

        Public ReadOnly Property retrieveDataBase As String
            Get
                Return Config.curConf.baseDeDatos
            End Get
        End Property

        ''' <summary>Lee la fila de la instalación; sin base de datos, InstalacionID queda en Nothing.</summary>
        Public Sub cargarInstalacion()
            oConfig.InstalacionID = Nothing
            Try
                Dim oInstalacion As PresTentDS.spInstalacionDataTable = spInstalacionTA.spInstalacion()
                If oInstalacion.Count > 0 Then
                    oConfig.InstalacionID = oInstalacion(0).InstalacionID
                    oConfig.curPais = oInstalacion(0).Pais
                End If
            Catch ex As NpgsqlException
                ' Sin servidor o sin base de datos todavía: es una instalación nueva.
            End Try
        End Sub

        Public Sub ocultarSplash()
            RaiseEvent hideSplash()
        End Sub

        ''' <summary>
        ''' Crea la base de datos de la empresa con schema.sql, si no existe, y registra la
        ''' instalación.
        ''' </summary>
        Public Shared ReadOnly Property schemaFile As String
            Get
                Return Path.Combine(Path.GetDirectoryName(GetType(DataBase).Assembly.Location), "CoreDB", "schema.sql")
            End Get
        End Property

        Public Sub crearBaseDeDatos(pais As String)
            Using oConexion As New NpgsqlConnection(cadenaDeConexion("postgres"))
                oConexion.Open()
                Dim oExiste As New NpgsqlCommand("SELECT count(*) FROM pg_database WHERE datname = @p0", oConexion)
                oExiste.Parameters.AddWithValue("p0", Config.curConf.baseDeDatos)
                If CLng(oExiste.ExecuteScalar()) = 0 Then
                    ' CREATE DATABASE no acepta parámetros: el servidor cita el nombre con format(%I).
                    Dim oFormato As New NpgsqlCommand("SELECT format('CREATE DATABASE %I', @p0::text)", oConexion)
                    oFormato.Parameters.AddWithValue("p0", Config.curConf.baseDeDatos)
                    Call New NpgsqlCommand(CStr(oFormato.ExecuteScalar()), oConexion).ExecuteNonQuery()
                End If
            End Using
            Using oConexion As New NpgsqlConnection(cadenaDeConexion())
                oConexion.Open()
                ' Una sentencia por comando: un lote tan largo se traba en Npgsql bajo Mono.
                For Each sentencia As String In Text.RegularExpressions.Regex.Split(File.ReadAllText(schemaFile), ";\s*\r?\n")
                    If Text.RegularExpressions.Regex.Replace(sentencia, "--[^\n]*", "").Trim <> "" Then Call New NpgsqlCommand(sentencia, oConexion).ExecuteNonQuery()
                Next
            End Using
            If spInstalacionTA.spInstalacion().Count = 0 Then spInstalacionTA.Insert(Guid.NewGuid().ToString(), pais, Now)
            cargarInstalacion()
        End Sub

    End Class

End Namespace
