' Decides which menus, links, buttons and form-level flags the signed-in employee may use, across
' the main form and the controls it hosts (ManageLoan, oInicioControl, oContabilidadControl,
' oRecursosControl, oCuentasControl, oClientes). First it reads two parameters from oLoans: the
' loan management mode and the expense-deletion permission. These two values gate the approval
' workflow entries and the capital-reduction item in both branches. Cargo 1 then takes a fixed
' list of grants. Any other cargo has its authorization rows walked one by one, and a Select Case
' maps each row's Funcion to the controls it unlocks. Parameter failures are logged and the
' defaults are used. A failure during granting is logged and ends the remaining grants.
Imports coreTypes
Imports CoreDB.RecursosHDS
Imports CoreDB

Partial Public Class frmPresTent
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Grants interface access to the signed-in employee. Cargo 1 gets every feature. Any other
    ''' cargo gets only what its authorization rows list. Almost every statement only sets Enabled
    ''' or Visible to True. The one exception is the approval workflow entries in the cargo 1
    ''' branch, which are hidden outside the Lanbemex and Syvavan modes. So this method adds access
    ''' but does not take earlier access away, and running it again for a different employee leaves
    ''' the previous grants in place.
    ''' </summary>
    Private Sub ImplementarAutorizaciones()

        ' Never reassigned in this method, so wherever it is combined with EliminarGastos by And,
        ' the result equals EliminarGastos alone.
        Dim ReducirVencidos As Boolean = True

        ' Starting value only. In the row-driven branch it is overwritten from each authorization
        ' row before the Select Case reads it, and the cargo 1 branch never reads it.
        Dim au As Funciones = Funciones.revisarTasas

        ' Fallback when the parameter read below throws. Any mode other than Lanbemex or Syvavan
        ' keeps the approval workflow entries out of reach.
        Dim gestionPres As gestionDePrestamos = gestionDePrestamos.deshabilitada

        ' Stays False if the parameter read below throws, and that keeps ReducirCapital disabled
        ' in both branches.
        Dim EliminarGastos As Boolean = False


        Try

        Catch ex As Exception
            Return
        End Try

        ' Both reads share one Try. If the gestionDePrestamos read throws, the
        ' permitirEliminarGastos read is skipped, both variables keep their defaults, the failure
        ' is logged and granting still goes ahead.
        Try


            ' The current value is passed in together with the parameter key, and whatever oLoans
            ' returns replaces it.
            gestionPres = oLoans.downloadParametro(Parametros.gestionDePrestamos, gestionPres)
            EliminarGastos = oLoans.downloadParametro(Parametros.permitirEliminarGastos, EliminarGastos)

        Catch ex As Exception
            Debug.debugg.debugLog(ex, False, Nothing)
        End Try


        ' One guard covers the whole grant phase. An exception from any control stops every grant
        ' after it, and controls already enabled stay enabled. For example, if a statement
        ' touching ManageLoan threw early in the cargo 1 branch, none of the later Inicio, Cuentas
        ' or currency grants would run.
        Try

            ' Only cargo 1 skips the authorization table. Every other cargo value, including 0 or
            ' one with no rows, goes to the row-driven branch.
            If oConfig.curEmpleadoCargo = 1 Then

                '0
                DistribucionDeExcedentesToolStripMenuItem.Enabled = True

                '1
                EmpresaDatosToolStripMenuItem.Enabled = True

                '3
                OficinasToolStripMenuItem.Enabled = True

                '4
                AutorizacionesToolStripMenuItem.Enabled = True

                '5
                OpcionesToolStripMenuItem.Enabled = True

                '6
                DocumentosToolStripMenuItem.Enabled = True

                '7
                RecibosToolStripMenuItem.Enabled = True

                '9
                EncargadosToolStripMenuItem.Enabled = True

                '10
                MantenimientosToolStripMenuItem.Enabled = True

                '12
                AlertasSMSToolStripMenuItem.Enabled = True

                '13
                TipoDeCostosToolStripMenuItem.Enabled = True

                '14
                CajasToolStripMenuItem.Enabled = True

                '15
                oContabilidadControl.cmdOtrosIngresos.Enabled = True


                '21
                ImportarDatosMenuItem.Enabled = True

                ' Backup and restore are left as they were unless the installation flag is set,
                ' even for cargo 1.
                If Config.curConf.InstallationSystem Then
                    '22
                    RespaldarDatosToolStripMenuItem.Enabled = True

                    '23
                    RestaurarDatosToolStripMenuItem.Enabled = True
                End If

                ' These items carry no number. Some also appear in the row-driven branch, such as
                ' ModoDeGestion under configuracionesDeGestion and IngresarPago under
                ' gestionarCobros. FormatosDeIDs, DiasFeriados, Comprobantes and
                ' ComprobantesFiscales are enabled only here.
                ModoDeGestionToolStripMenuItem.Enabled = True
                FormatosDeIDsToolStripMenuItem.Enabled = True
                DiasFeriadosToolStripMenuItem.Enabled = True
                ComprobantesToolStripMenuItem.Enabled = True
                IngresarPagoToolStripMenuItem.Enabled = True
                ComprobantesFiscalesToolStripMenuItem.Enabled = True
                ManageLoan.lnkActo.Enabled = True
                InformesToolStripMenuItem.Enabled = True
                DatosToolStripMenuItem.Enabled = True


                '24
                ManejarCréditosToolStripMenuItem.Enabled = True
                ' Deleting costs and deactivating expenses are granted as a pair. The row-driven
                ' branch grants the same pair through eliminarCostos.
                ManageLoan.EliminarCostoToolStripMenuItem.Enabled = True
                ManageLoan.DesactivarGastoToolStripMenuItem.Enabled = True
                ManageLoan.EliminarPagoToolStripMenuItem.Enabled = True
                ManageLoan.AnularCuotaDeSeguroToolStripMenuItem.Enabled = True

                '25
                ManageLoan.RevolverToolStripMenuItem.Enabled = True

                '26
                ManageLoan.ReacreditarCuotaToolStripMenuItem.Enabled = True

                '28
                MonedasToolStripMenuItem.Enabled = True

                ' No number of its own. In the row-driven branch it comes with modificarMoras.
                ManageLoan.RecalcularMorasToolStripMenuItem.Enabled = True

                '29
                ManageLoan.SaltarFechaDeCuotaToolStripMenuItem.Enabled = True

                '30
                ManageLoan.EliminarMoraToolStripMenuItem.Enabled = True

                '31
                ManageLoan.ModificarMontoToolStripMenuItem.Enabled = True

                '32
                ManageLoan.ReducirCapitalToolStripMenuItem.Enabled = ReducirVencidos And EliminarGastos

                '33
                ManageLoan.CambiarFechaToolStripMenuItem.Enabled = True

                '34
                ManageLoan.EliminarSegurosActivosToolStripMenuItem.Enabled = True

                '35
                ManageLoan.CambiarASaldadoToolStripMenuItem.Enabled = True


                '36
                PréstamoToolStripMenuItem.Enabled = True

                '37
                ManejarSolicitudesToolStripMenuItem.Enabled = True

                '38
                ReasignarSuperiorToolStripMenuItem.Enabled = True

                '39
                reportarDataCredito.Enabled = True

                '40
                ReasignarRepToolStripMenuItem.Enabled = True

                '41
                AgregarPréstamoToolStripMenuItem.Enabled = True

                '42
                EstadosToolStripMenuItem.Enabled = True

                '43
                RegistrarPresTentToolStripMenuItem.Enabled = True

                '44
                AgregarUsuarioToolStripMenuItem.Enabled = True

                '45
                BorrarUsuarioToolStripMenuItem.Enabled = True

                '46
                oClientes.Enabled = True
                ' Client deletion is switched on only in this branch. The revisarClientes row
                ' enables oClientes but leaves this property as it was.
                oClientes.enableClienteDelete = True

                '47
                CrearWebToolStripMenuItem.Enabled = True

                '48
                BorrarWebToolStripMenuItem.Enabled = True

                '49
                CargarSolicitudesToolStripMenuItem.Enabled = True

                '50
                OtrosPlanesToolStripMenuItem.Enabled = True

                '51
                PlanCorrienteToolStripMenuItem.Enabled = True

                '52
                If Config.curConf.InstallationSystem Then
                    ' Activation needs both cargo 1 and the installation flag.
                    ActivarToolStripMenuItem.Enabled = True
                    RegistrarPresTentToolStripMenuItem.Enabled = True
                End If

                '53
                LimitarCobrosAEmpleadoToolStripMenuItem.Enabled = True

                '54
                TiposDeCobrosToolStripMenuItem.Enabled = True

                '55
                accesoMultisucursal = True


                '56
                ManageLoan.cmdCobros.Enabled = True
                ' Collection is reachable from both the command and the menu. The gestionarCobros
                ' row grants the same pair.
                ManageLoan.CobrarToolStripMenuItem.Enabled = True

                '57
                ManageLoan.gestionarPrestamos = True

                '58
                ManageLoan.lnkOpcionesMoratorias.Enabled = True

                '60
                ManageLoan.lnkCostosDeTramites.Enabled = True

                'INICIO
                oInicioControl.lnkGestionarPrestamo.Enabled = True
                ' Inicio shortcuts come in label/button pairs, and each pair is enabled together
                ' so that both entry points match.
                oInicioControl.bntGestionarPrestamo.Enabled = True

                oInicioControl.lblRecursosHumanos.Enabled = True
                oInicioControl.btnRecursosHumanos.Enabled = True

                oInicioControl.lblRefinanciarPrestamo.Enabled = True
                oInicioControl.btnRefinanciarPrestamo.Enabled = True

                oInicioControl.lblSeguros.Enabled = True
                oInicioControl.btnSeguros.Enabled = True

                oInicioControl.lblGestionarCobro.Enabled = True
                oInicioControl.btnGestionarCobro.Enabled = True

                oInicioControl.lblTiposDeCobros.Enabled = True
                oInicioControl.btnTiposDeCobros.Enabled = True

                oInicioControl.lblAdministrarMoras.Enabled = True
                oInicioControl.btnAdministrarMoras.Enabled = True

                oInicioControl.lblNuevoCliente.Enabled = True
                oInicioControl.btnNuevoCliente.Enabled = True

                oInicioControl.lblModelosdeContratos.Enabled = True
                oInicioControl.btnModelosdeContratos.Enabled = True

                oInicioControl.lblModelosdeRecibos.Enabled = True
                oInicioControl.btnModelosdeRecibos.Enabled = True

                oInicioControl.lblTipoDeCargos.Enabled = True
                oInicioControl.btnTipoDeCargos.Enabled = True

                oInicioControl.lblModosdeGestión.Enabled = True
                oInicioControl.btnModosdeGestión.Enabled = True


                oInicioControl.lblDesgloseDeCobros.Enabled = True
                oInicioControl.btnDesgloseDeCobros.Enabled = True

                oInicioControl.lblSeguimientosPorWhatsApp.Enabled = True
                oInicioControl.btnSeguimientosPorWhatsApp.Enabled = True


                oInicioControl.lblInventario.Enabled = True
                oInicioControl.btnInventario.Enabled = True

                oInicioControl.lblOpciones.Enabled = True
                oInicioControl.btnOpciones.Enabled = True

                oInicioControl.lblRegistrarIngresos.Enabled = True
                oInicioControl.btnRegistrarIngresos.Enabled = True

                oInicioControl.lblCompraMonedas.Enabled = True
                oInicioControl.btnCompraMonedas.Enabled = True

                oInicioControl.lblCuentasAportes.Enabled = True
                oInicioControl.btnCuentasAportes.Enabled = True

                'Contabilidad
                oInicioControl.btnContabilidad.Enabled = True
                ' Enables the accounting control itself, not only its launcher button.
                oContabilidadControl.Enabled = True
                ' Has its own Try. A failure while switching the workflow entries is logged, and
                ' the rest of the cargo 1 grants still run. Elsewhere in the branch, a failure
                ' ends the grant phase.
                Try
                    ' The approval workflow (Tramitar, Aprobar, Desembolsar, Revisar, Declinar)
                    ' exists only in the Lanbemex and Syvavan management modes. Uses Or, so both
                    ' comparisons are always evaluated.
                    If gestionPres = gestionDePrestamos.Lanbemex Or gestionPres = gestionDePrestamos.Syvavan Then
                        ' Tramitar and EnGestion are shown, then Tramitar and each workflow action
                        ' are enabled. A cargo 1 employee gets all of them, including the combined
                        ' AprobarYDesembolsar.
                        ManageLoan.TramitarToolStripMenuItem.Visible = True
                        ManageLoan.EnGestionToolStripButton.Visible = True
                        ManageLoan.TramitarToolStripMenuItem.Enabled = True
                        ManageLoan.AprobarToolStripMenuItem.Enabled = True
                        ManageLoan.DesembolsarToolStripMenuItem.Enabled = True
                        ManageLoan.RevisarToolStripMenuItem.Enabled = True
                        ManageLoan.DeclinarToolStripMenuItem.Enabled = True
                        ManageLoan.AprobarYDesembolsarToolStripMenuItem.Enabled = True
                    Else
                        ' Only Visible changes here. The Enabled state of Aprobar, Desembolsar and
                        ' the rest is left as it was. Example: a gestionPres left at deshabilitada
                        ' by a failed read lands here.
                        ManageLoan.TramitarToolStripMenuItem.Visible = False
                        ManageLoan.EnGestionToolStripButton.Visible = False
                    End If
                Catch ex As Exception
                    Debug.debugg.debugLog(ex, False, Nothing)
                End Try





                ' Loan-level actions. The row-driven branch splits these across separate Funciones
                ' (editarPrestamo, refinanciar, renegociar, modificarPagos, anular, cancelar and
                ' others), while cargo 1 gets them all at once.
                ManageLoan.EditarPréstamoToolStripMenuItem.Enabled = True
                ManageLoan.RefinanciarToolStripMenuItem.Enabled = True
                ManageLoan.RenegociarToolStripMenuItem.Enabled = True
                ManageLoan.ModificarPagosToolStripMenuItem.Enabled = True
                ManageLoan.ModificarMorasToolStripMenuItem.Enabled = True
                ManageLoan.AgregarCuotasToolStripMenuItem.Enabled = True
                ManageLoan.AgregarMorasToolStripMenuItem.Enabled = True
                ManageLoan.FechasEnCuotasToolStripMenuItem.Enabled = True
                ManageLoan.ManejarMorasToolStripMenuItem.Enabled = True
                ManageLoan.AnularToolStripMenuItem.Enabled = True
                ManageLoan.CancelarToolStripMenuItem.Enabled = True
                ManageLoan.ReactivarToolStripMenuItem.Enabled = True
                ManageLoan.RetirarComoPerdidoToolStripMenuItem.Enabled = True
                ManageLoan.RetirarPerdiendoToolStripMenuItem.Enabled = True
                ManageLoan.RetirarPorBancaRotaToolStripMenuItem.Enabled = True
                ManageLoan.RefinanciarManualmenteToolStripMenuItem.Enabled = True
                ManageLoan.RenegociarManualmenteToolStripMenuItem.Enabled = True
                ManageLoan.CerrarPorDaciónEnPagoToolStripMenuItem.Enabled = True
                ManageLoan.CiclosDeInteresesToolStripMenuItem.Enabled = True
                ManageLoan.ReasignarSucursalToolStripMenuItem.Enabled = True
                ManageLoan.CambiarTipoDePréstamoToolStripMenuItem.Enabled = True
                ManageLoan.ExcluirDíasFeriadosToolStripMenuItem.Enabled = True
                ManageLoan.AgregarSeguroToolStripMenuItem.Enabled = True


                ' Reassignment controls, including the Notario, Abogado and Alguacil pickers. Each
                ' has its own reAsignar Funcion in the row-driven branch.
                ManageLoan.ReasignarRepToolStripMenuItem1.Enabled = True
                ManageLoan.ReasignarEncargadosToolStrip.Enabled = True
                ManageLoan.ReasignarToolStrip.Enabled = True
                ManageLoan.AsignarNotarioToolStrip.Enabled = True
                ManageLoan.AsignarAbogadoComboBox.Enabled = True
                ManageLoan.AsignarAlguacilComboBox.Enabled = True
                ManageLoan.BalanceCorrienteToolStripMenuItem.Enabled = True
                ManageLoan.BalanceMoratorioToolStripMenuItem.Enabled = True
                ManageLoan.SucursalCorrienteToolStripMenuItem.Enabled = True
                ManageLoan.SucursalMoratorioCorrienteToolStripMenuItem.Enabled = True
                ManageLoan.ActosToolStripMenuItem.Enabled = True

                ' These notification items pair with the mensajeSMS row in the other branch.
                ManageLoan.NotifcacionesToolStripMenuItem.Enabled = True
                ManageLoan.NotificacionesPorEmailToolStripMenuItem.Enabled = True
                ManageLoan.ContratoToolStripMenuItem.Enabled = True

                ManageLoan.AgregarChequeToolStripMenuItem.Enabled = True

                ManageLoan.CostoLegalToolStripMenuItem.Enabled = True

                '''Recursoshumanos
                oRecursosControl.Enabled = True
                ' Outside cargo 1, the Autorizaciones item here comes from administrarEmpleados,
                ' while enabling oRecursosControl itself comes from administrarUsuarios.
                oRecursosControl.EncargadoToolStripMenuItem.Enabled = True
                oRecursosControl.CargoToolStripMenuItem.Enabled = True
                oRecursosControl.EstadoToolStripMenuItem.Enabled = True
                oRecursosControl.AutorizacionesToolStripMenuItem.Enabled = True
                oRecursosControl.OficinaToolStripMenuItem.Enabled = True

                ''CuentasAportes
                oCuentasControl.Enabled = True


                ' The row-driven branch divides these account controls across abrirCuentas,
                ' crearCuentas, depositosRetiros and abrirCuentasColores.
                oCuentasControl.CrearCuentaToolButton.Enabled = True


                oCuentasControl.lnkDepositos.Enabled = True
                oCuentasControl.lnkRetiros.Enabled = True
                oCuentasControl.EnAperturaToolStripButton1.Enabled = True

                oCuentasControl.cuetnasButton.Enabled = True

                oCuentasControl.TodoConToolStripB.Enabled = True

                oCuentasControl.CongeladasToolStrip.Enabled = True

                oCuentasControl.SuspendidasToolStripButton.Enabled = True
                oCuentasControl.CuentasCerradas.Enabled = True

                oCuentasControl.ToolStripElegirPlazos.Enabled = True

                oCuentasControl.CuentasAnuladas.Enabled = True

                ' The ManageLoan filters and selectors enabled from here on match the ones the
                ' apartados row grants in the other branch, except chkAutoLoad.
                ManageLoan.cmdTipoDeMoneda.Enabled = True

                ManageLoan.allContractsToolStripB.Enabled = True

                ManageLoan.TodoConToolStripB.Enabled = True

                ManageLoan.ToolStripSaldados.Enabled = True
                ManageLoan.ToolStripRenegociado.Enabled = True

                ManageLoan.EstadosSplitButton.Enabled = True

                ' Shown rather than enabled. Nothing in this method hides it again.
                ManageLoan.ApartarToolStripMenuItem.Visible = True

                ManageLoan.GruoposPrestamosToolStripBox.Enabled = True

                ManageLoan.tipoDePrestamosBtn.Enabled = True

                ' chkAutoLoad is unlocked only for cargo 1. The apartados row grants the
                ' neighbouring filters but not this one.
                ManageLoan.chkAutoLoad.Enabled = True

                '65
                ManageLoan.cbxSucursalesToolStrip.Enabled = True
                ManageLoan.cbxRepPrestamosToolStrip.Enabled = True

                ManageLoan.ApartarToolStripSplitButton.Enabled = True
                ManageLoan.ReapartarToolStripSplitButton.Enabled = True

                CambioDeMonedaToolStripMenuItem.Enabled = True

                ' Form-level flags rather than controls. Each matches one Funcion in the other
                ' branch: editarTipoDeMonedas, agregarTipoDeMonedas,
                ' cambiarEstadosDeTipoDeMonedas, revisarCambios, editarTasas, anularComprobante
                ' and verInfoPrestamo.
                editarTipoDeMonedas = True

                agregarTipoDeMonedas = True
                cambiarEstadoTipoDeMonedas = True

                revisarCambios = True


                editarTasa = True

                anularComprobante = True

                verInfoDePrestamo = True


            Else
                ' The employee ID is placed on oLoans before curAutorizacionesTable is enumerated.
                ' Anything oLoans derives from empleadoAutorizaciones when it supplies the table
                ' therefore already has this employee.
                oLoans.empleadoAutorizaciones = oConfig.curEmpleadoID

                ' One pass over the rows. An empty table grants nothing, and a repeated Funcion
                ' just repeats the same assignments. Example: a cargo 3 employee with rows
                ' modificarMonto and aprobados, in a mode other than Lanbemex or Syvavan, gets
                ' ModificarMonto enabled and ReducirCapital set to EliminarGastos. The aprobados
                ' row grants nothing.
                For Each oSpAutorizacion As spAutorizacionesRow In oLoans.curAutorizacionesTable


                    ' Each row is stored as oLoans.spAutorizacionRow and its Funcion is read back
                    ' through that property. After the loop, the property holds the last row of
                    ' the table.
                    oLoans.spAutorizacionRow = oSpAutorizacion

                    au = oLoans.spAutorizacionRow.Funcion

                    ' Every Case either sets True or, for ReducirCapital, the same constant
                    ' expression. The order of rows in the table therefore does not change the
                    ' outcome.
                    Select Case au

                        Case Funciones.verInfoPrestamo

                            verInfoDePrestamo = True

                        Case Funciones.editarEmpresaDatos

                            '1
                            EmpresaDatosToolStripMenuItem.Enabled = True

                        Case Funciones.editarConfiguraciones

                            '2
                            OpcionesToolStripMenuItem.Enabled = True
                            ' Besides Opciones, this right also opens the income and currency
                            ' purchase shortcuts on Inicio.
                            oInicioControl.lblOpciones.Enabled = True
                            oInicioControl.btnOpciones.Enabled = True

                            oInicioControl.lblRegistrarIngresos.Enabled = True
                            oInicioControl.btnRegistrarIngresos.Enabled = True

                            oInicioControl.lblCompraMonedas.Enabled = True
                            oInicioControl.btnCompraMonedas.Enabled = True

                            '3
                        Case Funciones.gestionarDocumentos

                            ' Shares DocumentosToolStripMenuItem and the contract-model shortcut
                            ' with modelosDeContratos. Only gestionarDocumentos adds lnkActo.
                            DocumentosToolStripMenuItem.Enabled = True
                            ManageLoan.lnkActo.Enabled = True

                            'Contratos
                            oInicioControl.lblModelosdeContratos.Enabled = True
                            oInicioControl.btnModelosdeContratos.Enabled = True

                        Case Funciones.administrarOficinas

                            '4
                            OficinasToolStripMenuItem.Enabled = True

                        Case Funciones.permitirOtrosIngresos

                            '16
                            oContabilidadControl.cmdOtrosIngresos.Enabled = True

                        Case Funciones.manejarCajas

                            '15
                            CajasToolStripMenuItem.Enabled = True

                        Case Funciones.gestionarInformes

                            '18
                            InformesToolStripMenuItem.Enabled = True

                            ' The WhatsApp follow-up shortcut is tied to the reports right, not to
                            ' a Funcion of its own.
                            oInicioControl.lblSeguimientosPorWhatsApp.Enabled = True
                            oInicioControl.btnSeguimientosPorWhatsApp.Enabled = True

                        Case Funciones.gestionarDatos

                            '19
                            DatosToolStripMenuItem.Enabled = True

                        Case Funciones.accesoMultisucursal

                            ' Sets the form-level flag, not a control.
                            accesoMultisucursal = True
                        Case Funciones.importarDatos

                            '22
                            ImportarDatosMenuItem.Enabled = True

                        Case Funciones.gestionarPrestamos


                            '25
                            ManejarCréditosToolStripMenuItem.Enabled = True

                        Case Funciones.asignarRev


                            '25
                            ManageLoan.RevolverToolStripMenuItem.Enabled = True


                        Case Funciones.eliminarCostos
                            ' The same cost pair that cargo 1 receives, here granted as one right.
                            ManageLoan.EliminarCostoToolStripMenuItem.Enabled = True
                            ManageLoan.DesactivarGastoToolStripMenuItem.Enabled = True
                        Case Funciones.anularCuotaDeSeguro


                            '25
                            ManageLoan.AnularCuotaDeSeguroToolStripMenuItem.Enabled = True

                        Case Funciones.eliminarPagos

                            '25
                            ManageLoan.EliminarPagoToolStripMenuItem.Enabled = True

                        Case Funciones.reacreditarCuota
                            ManageLoan.ReacreditarCuotaToolStripMenuItem.Enabled = True
                        Case Funciones.administrarEmpleados

                            '4
                            AutorizacionesToolStripMenuItem.Enabled = True
                            ' Enables the Autorizaciones entry in both the main menu and the human
                            ' resources control.
                            oRecursosControl.AutorizacionesToolStripMenuItem.Enabled = True

                        ' An administrarRoles row matches here and changes nothing in this method.
                        Case Funciones.administrarRoles


                        Case Funciones.modificarMonto


                            '31
                            ManageLoan.ModificarMontoToolStripMenuItem.Enabled = True

                            ' Same expression as in the cargo 1 branch. The modificarMonto right
                            ' alone is not enough, because the item follows EliminarGastos and may
                            ' end up False.
                            ManageLoan.ReducirCapitalToolStripMenuItem.Enabled = ReducirVencidos And EliminarGastos

                        Case Funciones.modificarFechas


                            '33
                            ManageLoan.FechasEnCuotasToolStripMenuItem.Enabled = True
                            ' modificarFechas covers both date items. The CambiarFecha item that
                            ' cargo 1 receives is not granted by any Case here.
                            ManageLoan.SaltarFechaDeCuotaToolStripMenuItem.Enabled = True

                        Case Funciones.modificarTermino

                            '32
                            ManageLoan.ModificarTérminoToolStripMenuItem.Enabled = True

                        Case Funciones.refinanciar


                            ManageLoan.RefinanciarToolStripMenuItem.Enabled = True
                            oInicioControl.lblRefinanciarPrestamo.Enabled = True
                            oInicioControl.btnRefinanciarPrestamo.Enabled = True

                        Case Funciones.renegociar


                            ManageLoan.RenegociarToolStripMenuItem.Enabled = True

                        Case Funciones.modificarPagos

                            '32
                            ManageLoan.ModificarPagosToolStripMenuItem.Enabled = True

                        Case Funciones.modificarMoras

                            '31
                            ManageLoan.ModificarMorasToolStripMenuItem.Enabled = True
                            ' One right opens every late-fee action, plus the Administrar Moras
                            ' shortcut on Inicio.
                            ManageLoan.AgregarMorasToolStripMenuItem.Enabled = True
                            ManageLoan.ManejarMorasToolStripMenuItem.Enabled = True


                            ManageLoan.RecalcularMorasToolStripMenuItem.Enabled = True

                            'Adminstrar Moras
                            oInicioControl.lblAdministrarMoras.Enabled = True
                            oInicioControl.btnAdministrarMoras.Enabled = True

                        Case Funciones.agregarCredito


                            '31
                            ManageLoan.AgregarCuotasToolStripMenuItem.Enabled = True


                        Case Funciones.anular
                            '31
                            ManageLoan.AnularToolStripMenuItem.Enabled = True

                        Case Funciones.cancelar
                            '31
                            ManageLoan.CancelarToolStripMenuItem.Enabled = True

                        Case Funciones.reactivar
                            '31
                            ManageLoan.ReactivarToolStripMenuItem.Enabled = True

                        Case Funciones.retirarComoPerdido
                            '31
                            ManageLoan.RetirarComoPerdidoToolStripMenuItem.Enabled = True

                        Case Funciones.retirarPerdiendo
                            '31
                            ManageLoan.RetirarPerdiendoToolStripMenuItem.Enabled = True

                        Case Funciones.retirarPorBR
                            '31
                            ManageLoan.RetirarPorBancaRotaToolStripMenuItem.Enabled = True


                        Case Funciones.gestionarContratos


                            '36
                            ManageLoan.gestionarPrestamos = True
                            AgregarPréstamoToolStripMenuItem.Enabled = True
                            oInicioControl.lnkGestionarPrestamo.Enabled = True
                            oInicioControl.bntGestionarPrestamo.Enabled = True


                        Case Funciones.gestionarContratosComentarios
                            '36
                            ManageLoan.ContratoToolStripMenuItem.Enabled = True

                        Case Funciones.gestionarContabilidad

                            '17
                            oInicioControl.btnContabilidad.Enabled = True
                            ' Enables the accounting control and the accounts button on Inicio,
                            ' but not lblCuentasAportes, which comes from abrirCuentas.
                            ' btnContabilidad is assigned twice with no added effect.
                            oContabilidadControl.Enabled = True
                            'CuentasAportes
                            oInicioControl.btnCuentasAportes.Enabled = True
                            'Contabilidad
                            oInicioControl.btnContabilidad.Enabled = True

                        Case Funciones.modificarEstado


                            '39
                            ManageLoan.CambiarASaldadoToolStripMenuItem.Enabled = True

                            '44
                            ManageLoan.RefinanciarManualmenteToolStripMenuItem.Enabled = True

                            '45
                            ManageLoan.RenegociarManualmenteToolStripMenuItem.Enabled = True

                            '46
                            ManageLoan.CerrarPorDaciónEnPagoToolStripMenuItem.Enabled = True

                        Case Funciones.adelantarInteres
                            ManageLoan.CiclosDeInteresesToolStripMenuItem.Enabled = True
                        Case Funciones.reasignarSucursal
                            ManageLoan.ReasignarSucursalToolStripMenuItem.Enabled = True
                        Case Funciones.cambiarTipoDePrestamo
                            ManageLoan.CambiarTipoDePréstamoToolStripMenuItem.Enabled = True
                        Case Funciones.excluirFechasFeriadas
                            ManageLoan.ExcluirDíasFeriadosToolStripMenuItem.Enabled = True
                        Case Funciones.agregarSeguro
                            ManageLoan.AgregarSeguroToolStripMenuItem.Enabled = True
                            oInicioControl.lblSeguros.Enabled = True
                            oInicioControl.btnSeguros.Enabled = True

                        Case Funciones.limitadoACobros

                            ' Grants the menu that limits collections to an employee.
                            LimitarCobrosAEmpleadoToolStripMenuItem.Enabled = True

                        Case Funciones.tiposDeCargos


                            '55
                            oInicioControl.lblTiposDeCobros.Enabled = True
                            oInicioControl.btnTiposDeCobros.Enabled = True

                            '56
                            TiposDeCobrosToolStripMenuItem.Enabled = True


                        Case Funciones.modelosDeRecibos

                            '57
                            oInicioControl.lblModelosdeRecibos.Enabled = True
                            oInicioControl.btnModelosdeRecibos.Enabled = True

                            RecibosToolStripMenuItem.Enabled = True
                        Case Funciones.modelosDeContratos


                            '57
                            oInicioControl.lblModelosdeContratos.Enabled = True
                            oInicioControl.btnModelosdeContratos.Enabled = True

                            DocumentosToolStripMenuItem.Enabled = True

                        Case Funciones.configuracionesDeGestion


                            '57
                            oInicioControl.lblModosdeGestión.Enabled = True
                            oInicioControl.btnModosdeGestión.Enabled = True

                            ModoDeGestionToolStripMenuItem.Enabled = True

                        Case Funciones.desgloseDeCobros

                            oInicioControl.lblDesgloseDeCobros.Enabled = True
                            oInicioControl.btnDesgloseDeCobros.Enabled = True

                        Case Funciones.inventario
                            oInicioControl.lblInventario.Enabled = True
                            oInicioControl.btnInventario.Enabled = True
                            ' TabPOS is enabled only through this row. The cargo 1 branch enables
                            ' the inventory shortcut but leaves TabPOS as it was.
                            TabPOS.Enabled = True

                        ' Each workflow Funcion makes Tramitar visible and adds one action. The
                        ' Lanbemex or Syvavan mode is required here too, so in other modes these
                        ' rows grant nothing.
                        Case Funciones.desembolsados
                            ' A desembolsados row enables Aprobar, aprobados enables Desembolsar,
                            ' aprobadosYDesmbolsados enables the combined item, editarPrestamo
                            ' enables Revisar and declinado enables Declinar. Any one of them also
                            ' shows and enables Tramitar.
                            If gestionPres = gestionDePrestamos.Lanbemex Or gestionPres = gestionDePrestamos.Syvavan Then
                                ManageLoan.TramitarToolStripMenuItem.Visible = True
                                ManageLoan.EnGestionToolStripButton.Visible = True
                                ManageLoan.TramitarToolStripMenuItem.Enabled = True
                                ManageLoan.AprobarToolStripMenuItem.Enabled = True
                            End If

                        Case Funciones.aprobados

                            If gestionPres = gestionDePrestamos.Lanbemex Or gestionPres = gestionDePrestamos.Syvavan Then
                                ManageLoan.TramitarToolStripMenuItem.Visible = True
                                ManageLoan.TramitarToolStripMenuItem.Enabled = True
                                ManageLoan.EnGestionToolStripButton.Visible = True
                                ManageLoan.DesembolsarToolStripMenuItem.Enabled = True


                            End If

                        Case Funciones.aprobadosYDesmbolsados

                            If gestionPres = gestionDePrestamos.Lanbemex Or gestionPres = gestionDePrestamos.Syvavan Then
                                ManageLoan.TramitarToolStripMenuItem.Visible = True
                                ManageLoan.TramitarToolStripMenuItem.Enabled = True
                                ManageLoan.EnGestionToolStripButton.Visible = True
                                ManageLoan.AprobarYDesembolsarToolStripMenuItem.Enabled = True

                            End If

                        Case Funciones.eliminarSeguros

                            ManageLoan.EliminarSegurosActivosToolStripMenuItem.Enabled = True

                        Case Funciones.editarPrestamo
                            ' EditarPréstamo is granted in every mode. Only the Revisar part
                            ' depends on the mode.
                            ManageLoan.EditarPréstamoToolStripMenuItem.Enabled = True
                            ' In this branch nothing hides Tramitar. Outside the two modes, its
                            ' visibility stays as it was before the call.
                            If gestionPres = gestionDePrestamos.Lanbemex Or gestionPres = gestionDePrestamos.Syvavan Then
                                ManageLoan.TramitarToolStripMenuItem.Visible = True
                                ManageLoan.TramitarToolStripMenuItem.Enabled = True
                                ManageLoan.EnGestionToolStripButton.Visible = True
                                ManageLoan.RevisarToolStripMenuItem.Enabled = True

                            End If
                        Case Funciones.declinado

                            If gestionPres = gestionDePrestamos.Lanbemex Or gestionPres = gestionDePrestamos.Syvavan Then
                                ManageLoan.TramitarToolStripMenuItem.Visible = True
                                ManageLoan.TramitarToolStripMenuItem.Enabled = True
                                ManageLoan.EnGestionToolStripButton.Visible = True
                                ManageLoan.DeclinarToolStripMenuItem.Enabled = True

                            End If

                        Case Funciones.gestionarPreAprobaciones

                            PréstamoToolStripMenuItem.Enabled = True

                        Case Funciones.solicitudDeFondos
                            ' The four solicitudDeFondos variants all open the same menu, so any
                            ' one of them is enough.
                            ManejarSolicitudesToolStripMenuItem.Enabled = True

                        Case Funciones.solicitudDeFondosBorrarSoloComentario
                            ManejarSolicitudesToolStripMenuItem.Enabled = True

                        Case Funciones.solicitudDeFondosReAsignar
                            ManejarSolicitudesToolStripMenuItem.Enabled = True

                        Case Funciones.solicitudDeFondosEditar
                            ManejarSolicitudesToolStripMenuItem.Enabled = True

                        Case Funciones.gestionarCobros
                            ' The same collection pair cargo 1 gets, plus IngresarPago and the
                            ' Inicio collection shortcut.
                            ManageLoan.cmdCobros.Enabled = True
                            ManageLoan.CobrarToolStripMenuItem.Enabled = True
                            IngresarPagoToolStripMenuItem.Enabled = True

                            oInicioControl.lblGestionarCobro.Enabled = True
                            oInicioControl.btnGestionarCobro.Enabled = True

                        Case Funciones.editarEstados
                            EstadosToolStripMenuItem.Enabled = True

                        Case Funciones.cuentasCobrables
                            ManageLoan.ActosToolStripMenuItem.Enabled = True

                        Case Funciones.cargosLegales


                            ManageLoan.CostoLegalToolStripMenuItem.Enabled = True

                            oInicioControl.lblTipoDeCargos.Enabled = True
                            oInicioControl.btnTipoDeCargos.Enabled = True


                        Case Funciones.mensajeSMS
                            ManageLoan.NotifcacionesToolStripMenuItem.Enabled = True
                            ManageLoan.NotificacionesPorEmailToolStripMenuItem.Enabled = True


                        Case Funciones.revisarClientes


                            ' Opens the client control without client deletion, which only cargo 1
                            ' receives.
                            oClientes.Enabled = True

                            oInicioControl.lblNuevoCliente.Enabled = True
                            oInicioControl.btnNuevoCliente.Enabled = True

                        Case Funciones.administrarUsuarios

                            '53
                            oRecursosControl.Enabled = True


                            oInicioControl.lblRecursosHumanos.Enabled = True
                            oInicioControl.btnRecursosHumanos.Enabled = True

                        Case Funciones.crearWeb
                            '54
                            CrearWebToolStripMenuItem.Enabled = True

                        Case Funciones.borrarWeb
                            '55
                            BorrarWebToolStripMenuItem.Enabled = True

                        Case Funciones.ReadWeb
                            '56
                            CargarSolicitudesToolStripMenuItem.Enabled = True

                        Case Funciones.reAsignarRep
                            ManageLoan.ReasignarRepToolStripMenuItem1.Enabled = True

                        Case Funciones.reAsignarEncargados
                            ManageLoan.ReasignarEncargadosToolStrip.Enabled = True

                        Case Funciones.reAsignarOtros
                            ManageLoan.ReasignarToolStrip.Enabled = True

                        Case Funciones.reAsignarNotario
                            ManageLoan.AsignarNotarioToolStrip.Enabled = True
                        Case Funciones.reAsignarAbogado
                            ManageLoan.AsignarAbogadoComboBox.Enabled = True

                        Case Funciones.reAsignarAlguacil
                            '59
                            ManageLoan.AsignarAlguacilComboBox.Enabled = True


                        Case Funciones.reAsignarROUPdLV
                            '59
                            ReasignarRepToolStripMenuItem.Enabled = True

                        Case Funciones.reAsignarSup
                            '59
                            ReasignarSuperiorToolStripMenuItem.Enabled = True

                        Case Funciones.reportarDataCredito
                            '59
                            reportarDataCredito.Enabled = True


                        Case Funciones.agregarUsuarios
                            '59
                            AgregarUsuarioToolStripMenuItem.Enabled = True

                        Case Funciones.borrarUsuario
                            '59
                            BorrarUsuarioToolStripMenuItem.Enabled = True

                        Case Funciones.balanceCorriente

                            ' The two balance reports and the two branch reports below are granted
                            ' one Funcion each.
                            ManageLoan.BalanceCorrienteToolStripMenuItem.Enabled = True

                        Case Funciones.balanceMoratorio

                            ManageLoan.BalanceMoratorioToolStripMenuItem.Enabled = True
                        Case Funciones.sucursalCorriente

                            ManageLoan.SucursalCorrienteToolStripMenuItem.Enabled = True
                        Case Funciones.sucursalMoratorioCorriente

                            ManageLoan.SucursalMoratorioCorrienteToolStripMenuItem.Enabled = True

                        Case Funciones.agregarCheque

                            ManageLoan.AgregarChequeToolStripMenuItem.Enabled = True


                        Case Funciones.abrirCuentas

                            ' Opens the accounts control and its Inicio shortcut. Creating
                            ' accounts, deposits, withdrawals and the status filters need their
                            ' own rows.
                            oCuentasControl.Enabled = True

                            oInicioControl.lblCuentasAportes.Enabled = True
                            oInicioControl.btnCuentasAportes.Enabled = True

                        Case Funciones.crearCuentas

                            oCuentasControl.CrearCuentaToolButton.Enabled = True
                        Case Funciones.depositosRetiros

                            oCuentasControl.lnkDepositos.Enabled = True
                            oCuentasControl.lnkRetiros.Enabled = True

                        Case Funciones.apartados


                            ' Grants the ManageLoan filters, selectors and Apartar controls in one
                            ' right, matching the cargo 1 list except chkAutoLoad.
                            ManageLoan.cbxSucursalesToolStrip.Enabled = True
                            ManageLoan.cbxRepPrestamosToolStrip.Enabled = True

                            ManageLoan.ApartarToolStripSplitButton.Enabled = True
                            ManageLoan.ReapartarToolStripSplitButton.Enabled = True

                            ManageLoan.cmdTipoDeMoneda.Enabled = True

                            ManageLoan.allContractsToolStripB.Enabled = True

                            ManageLoan.TodoConToolStripB.Enabled = True

                            ManageLoan.ToolStripSaldados.Enabled = True
                            ManageLoan.ToolStripRenegociado.Enabled = True

                            ManageLoan.EstadosSplitButton.Enabled = True

                            ManageLoan.ApartarToolStripMenuItem.Visible = True

                            ManageLoan.GruoposPrestamosToolStripBox.Enabled = True

                            ManageLoan.tipoDePrestamosBtn.Enabled = True


                        Case Funciones.abrirCuentasColores
                            ' Status filter buttons of the accounts control: opening, all, frozen,
                            ' suspended, closed, terms and cancelled.
                            oCuentasControl.EnAperturaToolStripButton1.Enabled = True
                            oCuentasControl.cuetnasButton.Enabled = True
                            oCuentasControl.TodoConToolStripB.Enabled = True
                            oCuentasControl.CongeladasToolStrip.Enabled = True
                            oCuentasControl.SuspendidasToolStripButton.Enabled = True
                            oCuentasControl.CuentasCerradas.Enabled = True
                            oCuentasControl.ToolStripElegirPlazos.Enabled = True
                            oCuentasControl.CuentasAnuladas.Enabled = True

                        Case Funciones.compraDeDivisas
                            ' Currency exchange menu plus the currency purchase shortcut pair.
                            ' editarConfiguraciones also enables that shortcut pair.
                            CambioDeMonedaToolStripMenuItem.Enabled = True

                            oInicioControl.lblCompraMonedas.Enabled = True
                            oInicioControl.btnCompraMonedas.Enabled = True

                        Case Funciones.agregarTipoDeMonedas
                            ' The currency, rate and voucher rights below only set form-level
                            ' flags.
                            agregarTipoDeMonedas = True

                        Case Funciones.editarTipoDeMonedas
                            editarTipoDeMonedas = True
                        Case Funciones.cambiarEstadosDeTipoDeMonedas

                            cambiarEstadoTipoDeMonedas = True

                        Case Funciones.revisarCambios

                            revisarCambios = True

                        Case Funciones.editarTasas

                            editarTasa = True

                        Case Funciones.anularComprobante

                            anularComprobante = True
                        ' Any other Funcion value, such as revisarTasas, is ignored and grants
                        ' nothing.
                        Case Else

                    End Select
                Next
            End If

        Catch ex As Exception
            ' Logged with True, whereas the parameter and workflow failures use False. The method
            ' then ends with only the grants made before the exception.
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub


End Class
