Imports Microsoft.Win32
Imports Config

Namespace Global.CoreDB

    ''' <summary>
    ''' Las credenciales de la base de datos de la empresa: servidor, puerto, usuario, clave y base
    ''' de datos, guardados en la llave de la empresa corriente.
    ''' </summary>
    Public Class frmCompDBCred
        Inherits System.Windows.Forms.Form

        Private oDataBase As DataBase
        Private oTabla As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoSize = True, .Padding = New Padding(8)}
        Friend txtServidor, txtPuerto, txtUsuario, txtClave, txtBaseDeDatos As TextBox
        Friend WithEvents cmdGuardar As New Button With {.Text = "Guardar", .AutoSize = True}
        Friend WithEvents cmdCancelar As New Button With {.Text = "Cancelar", .AutoSize = True, .DialogResult = DialogResult.Cancel}

        ''' <summary>
        ''' Every field starts with the current value from curConf, so Guardar without edits writes
        ''' the same values back.
        ''' </summary>
        Public Sub New(oDataBase As DataBase)
            Me.oDataBase = oDataBase
            Text = "Credenciales de la Base de Datos"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
            txtServidor = agregarCampo("Servidor", curConf.servidorDB)
            txtPuerto = agregarCampo("Puerto", CStr(curConf.puertoDB))
            txtUsuario = agregarCampo("Usuario", curConf.usuarioDB)
            txtClave = agregarCampo("Clave", curConf.claveDB)
            txtClave.UseSystemPasswordChar = True
            txtBaseDeDatos = agregarCampo("Base de datos", curConf.baseDeDatos)
            oTabla.Controls.Add(cmdGuardar, 0, oTabla.RowCount)
            oTabla.Controls.Add(cmdCancelar, 1, oTabla.RowCount)
            Controls.Add(oTabla)
            AcceptButton = cmdGuardar
            CancelButton = cmdCancelar
        End Sub

        ''' <summary>
        ''' Same two-column layout as frmEmpresa, except that each box is created with its initial
        ''' text.
        ''' </summary>
        Private Function agregarCampo(etiqueta As String, valor As String) As TextBox
            Dim oTexto As New TextBox With {.Width = 220, .Text = valor}
            oTabla.Controls.Add(New Label With {.Text = etiqueta, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, oTabla.RowCount)
            oTabla.Controls.Add(oTexto, 1, oTabla.RowCount)
            oTabla.RowCount += 1
            Return oTexto
        End Function

        ''' <summary>
        ''' Server, user and database name are required. The password may be empty and is stored
        ''' untrimmed. The port must parse as an integer from 1 to 65535, so "0" or "70000" is
        ''' rejected. curConf changes only after every check passes, so a rejected entry leaves it
        ''' as it was.
        ''' </summary>
        Private Sub cmdGuardar_Click(sender As Object, e As EventArgs) Handles cmdGuardar.Click
            Try
                Dim puerto As Integer
                If txtServidor.Text.Trim = "" Or txtUsuario.Text.Trim = "" Or txtBaseDeDatos.Text.Trim = "" Then
                    Debug.debugg.handleMessage("Favor ingresar el servidor, el usuario y la base de datos.")
                    Exit Sub
                End If
                If Not Integer.TryParse(txtPuerto.Text.Trim, puerto) OrElse puerto < 1 OrElse puerto > 65535 Then
                    Debug.debugg.handleMessage("El puerto debe ser un número entre 1 y 65535.")
                    Exit Sub
                End If
                curConf.servidorDB = txtServidor.Text.Trim
                curConf.puertoDB = puerto
                curConf.usuarioDB = txtUsuario.Text.Trim
                curConf.claveDB = txtClave.Text
                curConf.baseDeDatos = txtBaseDeDatos.Text.Trim
                DialogResult = DialogResult.OK
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Las empresas de esta instalación. Cada una tiene su llave de configuraciones,
    ''' Software\GarveLin\&lt;nombre&gt;, con las de su base de datos; la llave Software\GarveLin es la
    ''' empresa principal. Elegir una deja su llave en lastCorpSelected.
    ''' </summary>
    Public Class frmEmpresasManager
        Inherits System.Windows.Forms.Form

        Public Const empresaPrincipal As String = "(Principal)"
        ''' <summary>
        ''' Starts as the current company's key, so a caller that reads it after Cerrar gets the
        ''' company that was already active.
        ''' </summary>
        Public lastCorpSelected As String = curConf.softwareRegRoot
        Private oDataBase As DataBase
        Friend lstEmpresas As New ListBox With {.Location = New Point(12, 12), .Size = New Size(220, 160)}
        Friend txtNueva As New TextBox With {.Location = New Point(12, 180), .Width = 220}
        Friend WithEvents cmdNueva As New Button With {.Text = "Nueva", .Location = New Point(240, 178), .Width = 80}
        Friend WithEvents cmdElegir As New Button With {.Text = "Elegir", .Location = New Point(240, 12), .Width = 80}
        Friend WithEvents cmdCerrar As New Button With {.Text = "Cerrar", .Location = New Point(240, 44), .Width = 80, .DialogResult = DialogResult.Cancel}

        ''' <summary>
        ''' The principal entry is always first, then the registry subkeys in sorted order. The
        ''' current company is selected by turning its key back into a list name.
        ''' </summary>
        Public Sub New(oDataBase As DataBase, oConfig As curConf)
            Me.oDataBase = oDataBase
            Text = "Empresas"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(332, 214)
            Controls.AddRange(New Control() {lstEmpresas, txtNueva, cmdNueva, cmdElegir, cmdCerrar})
            AcceptButton = cmdElegir
            CancelButton = cmdCerrar
            lstEmpresas.Items.Add(empresaPrincipal)
            lstEmpresas.Items.AddRange(empresas().ToArray())
            lstEmpresas.SelectedItem = nombreDeEmpresa(curConf.softwareRegRoot)
        End Sub

        ''' <summary>Los nombres de las empresas: las llaves bajo Software\GarveLin.</summary>
        Public Shared Function empresas() As List(Of String)
            ' CreateSubKey opens the root, or creates it if it is missing, so a fresh install
            ' lists no companies instead of failing. Names are sorted with the default string
            ' comparer.
            Using oLlave As RegistryKey = Registry.CurrentUser.CreateSubKey(curConf.raizPredeterminada)
                Return oLlave.GetSubKeyNames().OrderBy(Function(n) n).ToList()
            End Using
        End Function

        ''' <summary>
        ''' Maps a list name to its registry key: "(Principal)" gives the default root itself, and
        ''' "Norte" gives the default root followed by "\Norte".
        ''' </summary>
        Public Shared Function raizDeEmpresa(nombre As String) As String
            If nombre = empresaPrincipal Then Return curConf.raizPredeterminada
            Return curConf.raizPredeterminada & "\" & nombre
        End Function

        ''' <summary>
        ''' The reverse of raizDeEmpresa. Trailing backslashes are dropped and the root is matched
        ''' case-insensitively. Any other key yields only its last segment, so a key ending in
        ''' "\Norte\" gives "Norte".
        ''' </summary>
        Public Shared Function nombreDeEmpresa(raiz As String) As String
            If raiz.TrimEnd("\"c).ToLower = curConf.raizPredeterminada.ToLower Then Return empresaPrincipal
            Return raiz.TrimEnd("\"c).Split("\"c).Last()
        End Function

        ''' <summary>
        ''' A name is rejected if it is empty, contains a backslash, or equals the principal entry,
        ''' since each of these would break the key-to-name mapping. Duplicates are checked
        ''' case-insensitively against the registry, not against the list.
        ''' </summary>
        Private Sub cmdNueva_Click(sender As Object, e As EventArgs) Handles cmdNueva.Click
            Try
                Dim nombre As String = txtNueva.Text.Trim
                If nombre = "" OrElse nombre.Contains("\") OrElse nombre = empresaPrincipal Then
                    Debug.debugg.handleMessage("Favor ingresar un nombre de empresa válido (sin \).")
                    Exit Sub
                End If
                If empresas().Any(Function(n) n.ToLower = nombre.ToLower) Then
                    Debug.debugg.handleMessage("Ya existe la empresa " & nombre & ".")
                    Exit Sub
                End If
                ' La empresa nueva usa el mismo servidor que la corriente y su propia base de datos.
                Using oLlave As RegistryKey = Registry.CurrentUser.CreateSubKey(raizDeEmpresa(nombre))
                    ' The new key copies the current company's server, user and password, with the
                    ' port stored as text.
                    oLlave.SetValue("servidorDB", curConf.servidorDB)
                    oLlave.SetValue("puertoDB", CStr(curConf.puertoDB))
                    oLlave.SetValue("usuarioDB", curConf.usuarioDB)
                    oLlave.SetValue("claveDB", curConf.claveDB)
                    ' The database name is the name lowercased, with each character outside a-z
                    ' and 0-9 replaced by "_": "Mi Empresa 2" gives garvelin_mi_empresa_2. Names
                    ' that differ only in such characters, like "A-B" and "A B", get the same
                    ' database name.
                    oLlave.SetValue("baseDeDatos", "garvelin_" & System.Text.RegularExpressions.Regex.Replace(nombre.ToLower, "[^a-z0-9]", "_"))
                End Using
                lstEmpresas.Items.Add(nombre)
                lstEmpresas.SelectedItem = nombre
                txtNueva.Clear()
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Only lastCorpSelected changes here. curConf is left as it was, and the caller reads the
        ''' chosen key from the field after the dialog returns OK.
        ''' </summary>
        Private Sub cmdElegir_Click(sender As Object, e As EventArgs) Handles cmdElegir.Click
            Try
                If lstEmpresas.SelectedItem Is Nothing Then
                    Debug.debugg.handleMessage("Favor elegir una empresa.")
                    Exit Sub
                End If
                lastCorpSelected = raizDeEmpresa(CStr(lstEmpresas.SelectedItem))
                DialogResult = DialogResult.OK
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Guarda en el archivo las configuraciones de la empresa: una línea [llave] y luego una
        ''' línea nombre=valor por cada configuración.
        ''' </summary>
        Public Shared Sub guardarEmpresa(raiz As String, archivo As String)
            ' The first line is the key in brackets. Each value then becomes name=value as text,
            ' with the softwareRegRoot value left out. A key with servidorDB gives lines like
            ' "[root\Norte]" followed by "servidorDB=...".
            Dim lineas As New List(Of String) From {"[" & raiz & "]"}
            Using oLlave As RegistryKey = Registry.CurrentUser.CreateSubKey(raiz)
                For Each nombre As String In oLlave.GetValueNames()
                    If nombre <> "softwareRegRoot" Then lineas.Add(nombre & "=" & CStr(oLlave.GetValue(nombre)))
                Next
            End Using
            ' WriteAllLines replaces any existing file at that path.
            IO.File.WriteAllLines(archivo, lineas)
        End Sub

        ''' <summary>
        ''' Carga las configuraciones de un archivo de guardarEmpresa en la llave de esa empresa
        ''' (bajo Software\GarveLin) y devuelve la llave.
        ''' </summary>
        Public Shared Function cargarEmpresa(archivo As String) As String
            ' An empty file, or one whose first line is not wrapped in [ ], throws
            ' InvalidDataException before anything is written.
            Dim lineas() As String = IO.File.ReadAllLines(archivo)
            If lineas.Length = 0 OrElse Not (lineas(0).StartsWith("[") And lineas(0).EndsWith("]")) Then
                Throw New IO.InvalidDataException("El archivo " & archivo & " no tiene las configuraciones de una empresa.")
            End If
            ' The key read from the file goes through nombreDeEmpresa and then raizDeEmpresa. This
            ' keeps only its last segment and places it under the default root, so a file saved
            ' from any key still loads under Software\GarveLin.
            Dim raiz As String = raizDeEmpresa(nombreDeEmpresa(lineas(0).Substring(1, lineas(0).Length - 2)))
            Using oLlave As RegistryKey = Registry.CurrentUser.CreateSubKey(raiz)
                For Each linea As String In lineas.Skip(1)
                    ' Each line is split at its first "=", so values may contain "=". Lines with
                    ' no "=", or with "=" as the first character, are skipped. Every value is
                    ' stored as a string.
                    Dim i As Integer = linea.IndexOf("="c)
                    If i > 0 Then oLlave.SetValue(linea.Substring(0, i), linea.Substring(i + 1))
                Next
            End Using
            Return raiz
        End Function

    End Class

End Namespace
