Imports Config
Imports CoreDB

''' <summary>El primer inicio crea la empresa y su usuario; ese usuario entra al sistema.</summary>
Public Class InicioTests

    ''' <summary>
    ''' Runs the first start through Prueba.primerInicio and then checks what it leaves behind: the
    ''' first-load flag cleared, an installation ID, the company parameters, the new user with its
    ''' password, and the login form filled in for that user.
    ''' </summary>
    <Fact>
    Public Sub PrimerInicioCreaLaEmpresaYSuUsuario()
        Dim oLogin As GarveLin.frmLogin = Prueba.primerInicio("ana", "secreta")
        Try
            ' firstLoad must be False once setup has run, so that a later start does not treat the
            ' database as new.
            Assert.False(curConf.firstLoad)
            Assert.NotNull(oLogin.oDataBase.oConfig.InstalacionID)
            ' The company parameters are read back by their ParametrosSistemaEnum key, and their
            ' values must match the ones primerInicio stored.
            Assert.Equal("Financiera Prueba", oLogin.oDataBase.spParametrosTA.spParametroID(coreTypes.ParametrosSistemaEnum.spPresTentEmpresaRes))
            Assert.Equal("Pérez", oLogin.oDataBase.spParametrosTA.spParametroID(coreTypes.ParametrosSistemaEnum.spPresTentEmpresaApellido))
            ' spUsuario returns a table, and (0) takes its first row, so the test throws here if
            ' the user row was never created.
            Dim oUsuario = oLogin.oDataBase.spUsuariosTA.spUsuario("ana")(0)
            Assert.Equal("secreta", oUsuario.Clave)
            ' The user is linked to an employee, and that employee must have Cargo 1.
            Assert.Equal(1, oLogin.oDataBase.spEmpleadosTA.spEmpleadoID(oUsuario.EmpleadoID)(0).Cargo)
            Assert.Equal("ana", oLogin.txtUserName.Text)
        Finally
            ' Dispose sits in Finally, so the login form is released even when an assertion above
            ' fails.
            oLogin.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ElUsuarioEntraYLaClaveErradaSeRechaza()
        Dim oLogin As GarveLin.frmLogin = Prueba.primerInicio("luis", "clave1")
        Try
            ' The messages are cleared so that the Contains check below sees only what the failed
            ' attempt produced.
            Prueba.mensajes.Clear()
            oLogin.txtPassWord.Text = "otra"
            ' The answering function returns False for every form it receives, and the Using block
            ' limits it to this one click.
            Using Prueba.contestar(Function(oForm) False)
                oLogin.cmdEntrar.PerformClick()
            End Using
            ' A rejected password opens no main form (PTent stays Nothing) and empties the
            ' password box.
            Assert.Null(oLogin.PTent)
            Assert.Contains(Prueba.mensajes, Function(m) m.Contains("no es correcto"))
            Assert.Equal("", oLogin.txtPassWord.Text)

            ' The second attempt, with the right password, must open the main form, hide the login
            ' form and set the current user and cargo in curConf.
            oLogin.txtPassWord.Text = "clave1"
            oLogin.cmdEntrar.PerformClick()
            Assert.NotNull(oLogin.PTent)
            Assert.True(oLogin.PTent.Visible)
            Assert.False(oLogin.Visible)
            ' The main form keeps a reference to the login form that opened it, and
            ' ListadosTests.cerrar reads it back to dispose both.
            Assert.Same(oLogin, oLogin.PTent.oLogin)
            Assert.Equal("luis", curConf.curUsuario)
            Assert.Equal(1, curConf.curEmpleadoCargo)
            ' The main form is disposed first, and the login form is disposed afterwards in
            ' Finally.
            oLogin.PTent.Dispose()
        Finally
            oLogin.Dispose()
        End Try
    End Sub

End Class
