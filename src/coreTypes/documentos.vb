Namespace Global.coreTypes

    Partial Public Module enumerados

        ''' <summary>Documento que produce selectDoc, crearDemanda o imprimirContrato.</summary>
        ''' <remarks>
        ''' contrato = 0: el menú Pagaré Simple llama imprimirContrato(ImpresionNormal, 0).
        ''' NotificacionDeCobro = 4: LoanControl.DocumentosLegales llama selectDoc(4, ...) desde el menú
        ''' "Notificación de Cobro".
        ''' </remarks>
        Public Enum tipoDeDocumento
            contrato = 0
            ContratoNotarial = 1
            DemandaJudicial = 2
            DemandaPagoSimple = 3
            NotificacionDeCobro = 4
            Edicto = 5
            IntimacionDePago = 6
            Moratoria = 7
            PublicaciónDeEdicto = 8
            docDacionEnPago = 9
            embargo = 10
            fuerzaPublica = 11
            oposicionDeTranferencia = 12
            ConfirmacionDeCreditoEnviarPorEmail = 13
            AdvertenciaDePagoAtrasadoEnviarPorEmail = 14
            AlertaDePagoAtrasado = 15
            AlertaDePagoAtrasadoPorEmail = 16
            Financiamiento = 17
            EntregaVoluntaria = 18
            CartaDeRuta = 19
            CartaDeRecuperacionVehiculo = 20
        End Enum

        ''' <summary>Tipo de acto (contrato) de un préstamo (columna TipoDeActo, Byte, de spPrestamos).</summary>
        ''' <remarks>
        ''' LoanControl.Garantes guarda CByte(cbxTipoActo.SelectedIndex), LoanControl.Edicion pone
        ''' SelectedIndex = TipoDeActo y LoanControl.NuevoPrestamo hace [Enum].Parse del texto del combo sin
        ''' espacios. Por eso los siete textos del combo (LoanControl.Terminos.Designer) son miembros con
        ''' su índice como valor, y los nombres que usan los menús son alias de ellos. Ninguno = 250:
        ''' LoanControl.Contratos pasa 250 en su lugar a selectDoc.
        ''' </remarks>
        Public Enum TipoDeActo
            ' "Contrato De Préstamo"
            ContratoDePréstamo = 0
            Prestamo = 0
            ' "Contrato Con Testigos"
            ContratoConTestigos = 1
            ContratoNotarial = 1
            ' "Acto Notarial"
            ActoNotarial = 2
            ' "Pagaré Notarial"
            PagaréNotarial = 3
            PagareNotarial = 3
            ' "Acto Hipotecario"
            ActoHipotecario = 4
            ContratoHipotecario = 4
            ' "Acto Prendario"
            ActoPrendario = 5
            ContratoPrendario = 5
            ' "Pagaré Simple"
            PagaréSimple = 6
            ContratoDeCompraVentaConCargaDeMedios = 7
            AvisoLegal = 8
            ExportandoDocumentos = 9
            ImpresionNormal = 10
            PagareSoloCapital = 11
            ReconoValeDePrestamo = 12
            EntregaVoluntaria = 13
            RenuncioMatricula = 14
            Custodia = 15
            ContratoInstrumentos = 16
            Ninguno = 250
        End Enum

        ''' <summary>Modo en que se abre frmDocuments.</summary>
        Public Enum DocumentMode
            Aprobacion = 0
        End Enum

        ''' <summary>Modelo de Word con que se genera un contrato o un estado de préstamo.</summary>
        Public Enum templateFiles
            ninguno = 0
            contratoDeAportes = 1
            contratoCertificadoFinanciero = 2
            Estado_de_Préstamos = 3
            Estado_de_Préstamos__Email = 4
            Estado_de_Préstamo__Email = 5
            Estado_de_Préstamo_y_Desglose = 6
            estadoDePrestamosColumna1 = 7
            estadoDePrestamosColumna1Email = 8
            estadoDePrestamosDesgloseDeTasas = 9
            estadoDePrestamosDesgloseDeTasasEmail = 10
            estadoCuentaCompleta = 11
        End Enum

        ''' <summary>Clase de copia digital (imagen o documento escaneado) que se guarda o descarga.</summary>
        Public Enum DigitalFilesTypes
            Recibos = 0
            Recibos_Retiros = 1
            copiaDePoliza = 2
            MugshotsGarantes = 3
            mugshotsClientes = 4
            GarantíaFotos = 5
            GarantíaDocumento = 6
            SolicitudFisica = 7
            CopiaDeDocumento = 8
            ReciboDeCobro = 9
            ReciboDinero = 10
        End Enum

        ''' <summary>Variante del itinerario de pagos que imprime itinerarioDePagos.</summary>
        ''' <remarks>0 es el itinerario sin impuestos (el argumento es opcional).</remarks>
        Public Enum tipoDeItinerario
            ConImpuestos = 1
        End Enum

        ''' <summary>Forma de agrupar el informe de cobros.</summary>
        Public Enum tipoDeInformes
            porGrupo = 0
        End Enum

        ''' <summary>Alcance de los reportes de cobros y transacciones.</summary>
        Public Enum reportesDeCobros
            cobrables = 0
            sucursal = 1
            individual = 2
        End Enum

        ''' <summary>Reemplazo de Find.Execute en Word; valores iguales a Word.WdReplace.</summary>
        Public Enum WdReplace
            wdReplaceNone = 0
            wdReplaceOne = 1
            wdReplaceAll = 2
        End Enum

        ''' <summary>Qué hace Find.Execute de Word al llegar al final; valores iguales a Word.WdFindWrap.</summary>
        Public Enum wordWrap
            wdFindStop = 0
            wdFindContinue = 1
            wdFindAsk = 2
        End Enum

    End Module

End Namespace
