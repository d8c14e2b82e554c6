Imports Config.Cfg
Imports Config
Imports Debug
Imports CoreDB
Imports System.Threading
Partial Public Class frmLogin
    Inherits System.Windows.Forms.Form

    Public Delegate Sub doRefreshEventHandler(text As String)
    Public Delegate Sub PrepareConnectionsEventHandler()
    Public Delegate Sub doUpdateRegsEventHandler()
    Public Delegate Sub updateInfoEventHandler()

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' loginLoaded becomes True only if loading the connections and reading curConf.checkNewVersion
    ''' both succeed; otherwise the error goes to handleException and the flag is left as it was.
    ''' </summary>
    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            loadConnections()
            chkAutoUpdate.Checked = curConf.checkNewVersion
            loginLoaded = True
        Catch ex As Exception
            handleException(ex.ToString)
        End Try
    End Sub

    ''' <summary>Registra el error y le muestra al usuario su primera línea en la barra de estado.</summary>
    Private Sub handleException(texto As String)
        debugg.handleMessage(texto, Me.Text, False, True)
        ' Splitting on CRLF or LF and keeping element 0 shows only the first line of a multi-line
        ' exception text; an empty text still yields one element.
        lblStatus.Text = texto.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)(0)
    End Sub

    ''' <summary>Carga la base de datos de la empresa elegida (curConf.softwareRegRoot).</summary>
    Private Sub loadConnections()
        ' Every call replaces oDataBase, and foundConection is True only when the new instance's
        ' config has an InstalacionID.
        oDataBase = New CoreDB.DataBase
        foundConection = Not IsNothing(oDataBase.oConfig.InstalacionID)
        ' A caller on any other thread stops here, so only the thread held in
        ' threadLoadConnections hides the splash.
        If Thread.CurrentThread IsNot threadLoadConnections Then Exit Sub
        ' BeginInvoke runs ocultarSplash on the form's UI thread and needs a window handle, so the
        ' splash is not hidden here before the handle exists.
        If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf oDataBase.ocultarSplash))
    End Sub

    ''' <summary>Primer inicio: el modo de uso de esta instalación.</summary>
    Private Sub modoDeInicio()
        oModoDeUso = New frmModoInicial
        oModoDeUso.Owner = Me
        ' The result and the server name are read before Dispose; on cancel nothing in curConf
        ' changes.
        Dim aceptado As Boolean = oModoDeUso.ShowDialog() = DialogResult.OK
        Dim servidor As String = oModoDeUso.servidor
        oModoDeUso.Dispose()
        If Not aceptado Then Exit Sub
        curModoDeUso = oModoDeUso.modoDeUso
        ' Server mode creates the company here; any other mode points curConf.servidorDB at the
        ' chosen server, reloads, and warns when no company is found there.
        If curModoDeUso = coreTypes.modoDeUsos.Servidor Then
            crearEmpresa()
        Else
            curConf.servidorDB = servidor
            loadConnections()
            If IsNothing(oDataBase.oConfig.InstalacionID) Then debugg.handleMessage("No se encontró la empresa en el servidor " & curConf.servidorDB & ".")
        End If
    End Sub

    ''' <summary>Nueva instalación: los datos de la empresa, su base de datos y el primer usuario.</summary>
    Private Sub crearEmpresa()
        Dim oFrmEmpresa As New frmEmpresa(oDataBase, oDataBase.oConfig.curPais)
        oFrmEmpresa.nuevaEmpresa = True
        oFrmEmpresa.StartPosition = FormStartPosition.CenterParent
        oFrmEmpresa.Owner = Me
        ' Only on OK is the database reloaded and the new user's name copied in; the dialog is
        ' disposed either way.
        If oFrmEmpresa.ShowDialog() = DialogResult.OK Then
            loadConnections()
            txtUserName.Text = oFrmEmpresa.txtUsuario.Text
            txtPassWord.Focus()
        End If
        oFrmEmpresa.Dispose()
    End Sub

    ''' <summary>Verifica el usuario y la clave, prepara la sesión y abre la ventana principal.</summary>
    Public Sub authenticate()
        ' The user name is trimmed but the password is not, so a password made of spaces passes
        ' this check.
        If txtUserName.Text.Trim = "" Or txtPassWord.Text = "" Then
            debugg.handleMessage("Favor ingresar su usuario y su clave.")
            Exit Sub
        End If
        ' Las credenciales de la base de datos (F10, Servidor IP) pudieron cambiar desde la carga.
        If IsNothing(oDataBase) OrElse IsNothing(oDataBase.oConfig.InstalacionID) OrElse oDataBase.spUsuariosTA.ConnectionString <> CoreDB.DataBase.cadenaDeConexion() Then loadConnections()
        If IsNothing(oDataBase.oConfig.InstalacionID) Then
            debugg.handleMessage("No se encontró la empresa " & oDataBase.retrieveDataBase & " en el servidor " & curConf.servidorDB & ".")
            Exit Sub
        End If
        Dim oUsuarios As CoreDB.PresTentDS.spUsuariosDataTable = oDataBase.spUsuariosTA.spUsuario(txtUserName.Text.Trim)
        ' A missing user and a wrong password give the same message and both clear the password
        ' box.
        If oUsuarios.Count = 0 OrElse oUsuarios(0).Clave <> txtPassWord.Text Then
            txtPassWord.Clear()
            debugg.handleMessage("El usuario o la clave no es correcto.")
            Exit Sub
        End If
        ' Takes the first employee row for the user's EmpleadoID; if there is none, the exception
        ' goes to the caller.
        Dim oEmpleado As CoreDB.RecursosHDS.spEmpleadosRow = oDataBase.spEmpleadosTA.spEmpleadoID(oUsuarios(0).EmpleadoID)(0)
        curConf.curUsuario = oUsuarios(0).Usuario
        curConf.curEmpleadoID = oEmpleado.EmpleadoID
        curConf.curEmpleadoCargo = oEmpleado.Cargo
        curConf.curEmpleadoOficinaID = oEmpleado.OficinaID
        ' The session fields are set first, so updateInfo handlers see the signed-in user.
        RaiseEvent updateInfo()

        PTent = New frmPresTent
        PTent.oLogin = Me
        PTent.oConfig = New curConf
        PTent.nextSplash = nextSplash
        PTent.oLoans = New ProBase.loanDocuments
        PTent.prepararPartes()
        ' Encapsular: la ventana principal dentro de un marco MDI.
        If curConf.encapsular Then
            PTentEncap = New frmPrestentMDI
            PTent.MdiParent = PTentEncap
            PTentEncap.Show()
        End If
        curConf.estaEncapsulado = curConf.encapsular
        PTent.Show()
        ' The login form is hidden rather than closed, and tmrAutoClose, a 50 ms timer, is
        ' started.
        Me.Hide()
        tmrAutoClose.Start()
    End Sub

End Class
