Imports coreTypes.MdlEnumerations

Namespace Global.CoreDB

    ''' <summary>
    ''' Los datos de la empresa. Con nuevaEmpresa crea además la base de datos de la empresa y su
    ''' primer usuario.
    ''' </summary>
    Public Class frmEmpresa
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Must be set before the form is shown: Load reads it to show the user and password
        ''' fields, and cmdGuardar_Click reads it to decide whether to create the database and the
        ''' first user.
        ''' </summary>
        Public nuevaEmpresa As Boolean = False
        Private oDataBase As DataBase
        Private curPais As String
        ''' <summary>
        ''' Column 0 holds labels and column 1 holds inputs. agregarCampo grows RowCount by one for
        ''' each field, and the buttons go in the row after the last field.
        ''' </summary>
        Private oTabla As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoSize = True, .Padding = New Padding(8)}
        Friend txtEmpresa, txtNombre, txtApellido, txtDireccion, txtTelefono, txtCelular, txtCorreo, txtWebSite, txtUsuario, txtClave As TextBox
        Friend WithEvents cmdGuardar As New Button With {.Text = "Guardar", .AutoSize = True}
        Friend WithEvents cmdCancelar As New Button With {.Text = "Cancelar", .AutoSize = True, .DialogResult = DialogResult.Cancel}
        Private lblUsuario, lblClave As Label

        ''' <summary>
        ''' The Usuario and Clave labels are captured right after their own agregarCampo call, by
        ''' reading column 0 of row RowCount - 1. After the eight earlier fields that is row 8 for
        ''' Usuario and row 9 for Clave, so these lines must stay right after their calls.
        ''' </summary>
        Public Sub New(oDataBase As DataBase, pais As String)
            Me.oDataBase = oDataBase
            curPais = pais
            Text = "Datos de la Empresa"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
            txtEmpresa = agregarCampo("Empresa")
            txtNombre = agregarCampo("Nombre del encargado")
            txtApellido = agregarCampo("Apellido del encargado")
            txtDireccion = agregarCampo("Dirección")
            txtTelefono = agregarCampo("Teléfono")
            txtCelular = agregarCampo("Celular")
            txtCorreo = agregarCampo("Correo")
            txtWebSite = agregarCampo("Sitio web")
            txtUsuario = agregarCampo("Usuario")
            lblUsuario = CType(oTabla.GetControlFromPosition(0, oTabla.RowCount - 1), Label)
            txtClave = agregarCampo("Clave")
            lblClave = CType(oTabla.GetControlFromPosition(0, oTabla.RowCount - 1), Label)
            txtClave.UseSystemPasswordChar = True
            oTabla.Controls.Add(cmdGuardar, 0, oTabla.RowCount)
            oTabla.Controls.Add(cmdCancelar, 1, oTabla.RowCount)
            Controls.Add(oTabla)
            AcceptButton = cmdGuardar
            CancelButton = cmdCancelar
        End Sub

        ''' <summary>
        ''' Places a label and a box at the current RowCount and then increments it. The first call
        ''' uses row 0 and leaves RowCount at 1, ready for the next field.
        ''' </summary>
        Private Function agregarCampo(etiqueta As String) As TextBox
            Dim oTexto As New TextBox With {.Width = 260}
            oTabla.Controls.Add(New Label With {.Text = etiqueta, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, oTabla.RowCount)
            oTabla.Controls.Add(oTexto, 1, oTabla.RowCount)
            oTabla.RowCount += 1
            Return oTexto
        End Function

        ''' <summary>
        ''' For an existing company, the user and password fields stay hidden and the eight fields
        ''' are filled from their system parameters. Any error is logged and the form still opens.
        ''' </summary>
        Private Sub frmEmpresa_Load(sender As Object, e As EventArgs) Handles Me.Load
            Try
                txtUsuario.Visible = nuevaEmpresa
                txtClave.Visible = nuevaEmpresa
                lblUsuario.Visible = nuevaEmpresa
                lblClave.Visible = nuevaEmpresa
                If Not nuevaEmpresa Then
                    txtEmpresa.Text = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaRes)
                    txtNombre.Text = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaNombre)
                    txtApellido.Text = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaApellido)
                    txtDireccion.Text = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaDireccion)
                    txtTelefono.Text = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaTelefono)
                    txtCelular.Text = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaCelular)
                    txtCorreo.Text = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaCorreo)
                    txtWebSite.Text = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaWebSite)
                End If
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Inserts the parameter when no row has that ID, and otherwise updates it.
        ''' spActualizarParametro takes the value before the ID, the reverse of Insert.
        ''' </summary>
        Private Sub guardarParametro(parametro As ParametrosSistemaEnum, valor As String)
            If oDataBase.spParametrosTA.spParametroIDCount(parametro) = 0 Then
                oDataBase.spParametrosTA.Insert(parametro, valor)
            Else
                oDataBase.spParametrosTA.spActualizarParametro(valor, parametro)
            End If
        End Sub

        ''' <summary>
        ''' Checks run before any write. The password is not trimmed, so spaces in it count, while
        ''' the user name is trimmed. The database is created before the parameters are saved. The
        ''' employee must be inserted before the user, because its returned ID links the two. If a
        ''' step throws, the error is logged, the dialog stays open, and earlier steps are not
        ''' undone.
        ''' </summary>
        Private Sub cmdGuardar_Click(sender As Object, e As EventArgs) Handles cmdGuardar.Click
            Try
                If txtEmpresa.Text.Trim = "" Then
                    Debug.debugg.handleMessage("Favor ingresar el nombre de la empresa.")
                    Exit Sub
                End If
                If nuevaEmpresa And (txtUsuario.Text.Trim = "" Or txtClave.Text = "") Then
                    Debug.debugg.handleMessage("Favor ingresar el usuario y la clave del primer usuario.")
                    Exit Sub
                End If
                If nuevaEmpresa Then oDataBase.crearBaseDeDatos(curPais)
                guardarParametro(ParametrosSistemaEnum.spPresTentEmpresaRes, txtEmpresa.Text.Trim)
                guardarParametro(ParametrosSistemaEnum.spPresTentEmpresaNombre, txtNombre.Text.Trim)
                guardarParametro(ParametrosSistemaEnum.spPresTentEmpresaApellido, txtApellido.Text.Trim)
                guardarParametro(ParametrosSistemaEnum.spPresTentEmpresaDireccion, txtDireccion.Text.Trim)
                guardarParametro(ParametrosSistemaEnum.spPresTentEmpresaTelefono, txtTelefono.Text.Trim)
                guardarParametro(ParametrosSistemaEnum.spPresTentEmpresaCelular, txtCelular.Text.Trim)
                guardarParametro(ParametrosSistemaEnum.spPresTentEmpresaCorreo, txtCorreo.Text.Trim)
                guardarParametro(ParametrosSistemaEnum.spPresTentEmpresaWebSite, txtWebSite.Text.Trim)
                If nuevaEmpresa Then
                    ' The first employee gets the Gerente role, and its ID is used for the user
                    ' inserted on the next line.
                    Dim empleadoID As Integer = oDataBase.spEmpleadosTA.InsertEmpleado(txtNombre.Text.Trim, txtApellido.Text.Trim, coreTypes.RecursoRol.Gerente, 1, txtCorreo.Text.Trim)
                    oDataBase.spUsuariosTA.Insert(txtUsuario.Text.Trim, txtClave.Text, empleadoID, txtCorreo.Text.Trim)
                End If
                ' The updatedInfo flag is raised before DialogResult = OK closes the modal form.
                Config.curConf.updatedInfo = True
                DialogResult = DialogResult.OK
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

    End Class

End Namespace
