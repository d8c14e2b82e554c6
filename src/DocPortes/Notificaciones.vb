Imports coreTypes

Namespace Global.DocPortes

    ''' <summary>Las notificaciones y actos legales de un préstamo: el título y el modelo de cada documento.</summary>
    Public Class Notificaciones

        ''' <summary>El título del documento (va en el nombre del archivo y en los mensajes).</summary>
        Public Shared Function titulo(tipo As tipoDeDocumento, acto As TipoDeActo) As String
            ' Only the two contract types look at the act; every other type is chosen by tipo
            ' alone and ignores acto. Because modelo builds the template file name from this text,
            ' changing a title here also changes which template is looked up.
            Select Case tipo
                Case tipoDeDocumento.contrato, tipoDeDocumento.ContratoNotarial
                    Select Case acto
                        Case TipoDeActo.Prestamo : Return "Contrato de Préstamo"
                        Case TipoDeActo.ContratoNotarial : Return "Contrato con Testigos"
                        Case TipoDeActo.ActoNotarial : Return "Acto Notarial"
                        Case TipoDeActo.PagareNotarial : Return "Pagaré Notarial"
                        Case TipoDeActo.ContratoHipotecario : Return "Acto Hipotecario"
                        Case TipoDeActo.ContratoPrendario : Return "Contrato Prendario"
                        ' PagaréSimple and ImpresionNormal share one title, so both resolve to the
                        ' same template, "Prestamos\Pagaré Simple.txt".
                        Case TipoDeActo.PagaréSimple, TipoDeActo.ImpresionNormal : Return "Pagaré Simple"
                        Case TipoDeActo.PagareSoloCapital : Return "Pagaré Simple de Capital"
                        Case TipoDeActo.ContratoDeCompraVentaConCargaDeMedios : Return "Contrato de Préstamo con Venta Condicional"
                        Case TipoDeActo.AvisoLegal : Return "Advertencia Legal"
                        Case TipoDeActo.ContratoInstrumentos : Return "Contrato de Alquiler"
                        ' Any contract act not listed falls back to "Contrato", so a new
                        ' TipoDeActo needs its own case here to get its own title and template.
                        Case Else : Return "Contrato"
                    End Select
                Case tipoDeDocumento.DemandaJudicial : Return "Demanda de Pago"
                Case tipoDeDocumento.DemandaPagoSimple : Return "Demanda de Pago Simple"
                Case tipoDeDocumento.NotificacionDeCobro : Return "Notificación de Cobro"
                Case tipoDeDocumento.Edicto : Return "Fijación de Edicto"
                Case tipoDeDocumento.IntimacionDePago : Return "Mandamiento de Pago"
                Case tipoDeDocumento.Moratoria : Return "Descripción Moratoria"
                Case tipoDeDocumento.PublicaciónDeEdicto : Return "Venta por Subasta"
                Case tipoDeDocumento.docDacionEnPago : Return "Dación en Pago"
                Case tipoDeDocumento.embargo : Return "Embargo Ejecutivo"
                Case tipoDeDocumento.fuerzaPublica : Return "Solicitud de Fuerza Pública"
                Case tipoDeDocumento.oposicionDeTranferencia : Return "Oposición a Transferencia"
                ' The e-mailed credit confirmation carries the same title as the printed
                ' collection notice.
                Case tipoDeDocumento.ConfirmacionDeCreditoEnviarPorEmail : Return "Notificación de Cobro"
                ' This matches the title that the contract branch gives to TipoDeActo.AvisoLegal.
                Case tipoDeDocumento.AdvertenciaDePagoAtrasadoEnviarPorEmail : Return "Advertencia Legal"
                ' The printed and e-mailed late-payment alerts share one title and therefore one
                ' template.
                Case tipoDeDocumento.AlertaDePagoAtrasado, tipoDeDocumento.AlertaDePagoAtrasadoPorEmail : Return "Alerta de Atraso"
                Case tipoDeDocumento.Financiamiento : Return "Financiamiento de Vehículo"
                Case tipoDeDocumento.EntregaVoluntaria : Return "Entrega Voluntaria"
                Case tipoDeDocumento.CartaDeRuta : Return "Carta de Ruta"
                Case tipoDeDocumento.CartaDeRecuperacionVehiculo : Return "Carta de Recuperación de Vehículo"
                ' Unlisted document types all end up as "Documento", and so all share
                ' "Prestamos\Documento.txt".
                Case Else : Return "Documento"
            End Select
        End Function

        ''' <summary>
        ''' El modelo del documento, relativo a IOBase.templateDir (Prestamos\*.txt). Los avisos por
        ''' correo usan el mismo modelo que su versión impresa.
        ''' </summary>
        Public Shared Function modelo(tipo As tipoDeDocumento, acto As TipoDeActo) As String
            ' For example, ConfirmacionDeCreditoEnviarPorEmail with any act becomes
            ' titulo(NotificacionDeCobro, acto), which is "Notificación de Cobro", and the result
            ' is "Prestamos\Notificación de Cobro.txt".
            Dim nombre As String
            Select Case tipo
                Case tipoDeDocumento.ConfirmacionDeCreditoEnviarPorEmail : nombre = titulo(tipoDeDocumento.NotificacionDeCobro, acto)
                ' AvisoLegal is passed in place of the caller's act, so the incoming acto has no
                ' effect and the result is always "Prestamos\Advertencia Legal.txt".
                Case tipoDeDocumento.AdvertenciaDePagoAtrasadoEnviarPorEmail : nombre = titulo(tipoDeDocumento.contrato, TipoDeActo.AvisoLegal)
                Case Else : nombre = titulo(tipo, acto)
            End Select
            ' The path is relative and uses a backslash separator. Titles keep their accents and
            ' spaces, so an embargo gives "Prestamos\Embargo Ejecutivo.txt".
            Return "Prestamos\" & nombre & ".txt"
        End Function

    End Class

    ''' <summary>Los datos de un acto de embargo (frmEmbargo).</summary>
    Public Class embargoSet
        ''' <summary>
        ''' prestamoID has no initializer, so it stays Nothing until the form sets it.
        ''' </summary>
        Public prestamoID As String
        ''' <summary>
        ''' Today is read when the object is created and holds the date with no time of day.
        ''' </summary>
        Public fechaDeEmbargo As Date = Today
        Public lugarDelEmbargo As String = ""
        Public bienesEmbargados As String = ""
        Public costoDelEmbargo As Decimal = 0D
    End Class

    ''' <summary>Los datos de una solicitud de fuerza pública (frmFuerzaPublica).</summary>
    Public Class fuerzaPublicaSet
        Public prestamoID As String
        Public fechaDeSolicitud As Date = Today
        Public autoridad As String = ""
        Public lugarDeEjecucion As String = ""
        Public motivo As String = ""
    End Class

    ''' <summary>Los datos de la fijación de un edicto (frmEdicto).</summary>
    Public Class edictoSet
        Public prestamoID As String
        Public fechaDeFijacion As Date = Today
        Public tribunal As String = ""
        Public lugarDeFijacion As String = ""
    End Class

    ''' <summary>Los datos de una venta por subasta (frmSubasta).</summary>
    Public Class subastaSet
        Public prestamoID As String
        Public fechaDeSubasta As Date = Today
        ''' <summary>
        ''' The hour is free text with no format check; its default is "10:00".
        ''' </summary>
        Public horaDeSubasta As String = "10:00"
        Public lugarDeSubasta As String = ""
        Public bienesASubastar As String = ""
        ''' <summary>
        ''' The base price starts at zero until it is set.
        ''' </summary>
        Public precioBase As Decimal = 0D
    End Class

    ''' <summary>Los datos de una dación en pago (frmDacion).</summary>
    Public Class dacionEnPagoSet
        ''' <summary>
        ''' As in the other sets, the loan ID starts as Nothing while the text fields start as empty
        ''' strings.
        ''' </summary>
        Public prestamoID As String
        Public fechaDeDacion As Date = Today
        Public bienesEntregados As String = ""
        Public valorDeLosBienes As Decimal = 0D
    End Class

End Namespace
