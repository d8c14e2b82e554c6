Imports CoreDB
Imports coreTypes
Imports Config

Namespace Global.CoreBase

    ''' <summary>Base del control de préstamos: cálculo de los términos de un préstamo.</summary>
    Public Class coreCredits
        Inherits System.Windows.Forms.UserControl

        Protected components As System.ComponentModel.IContainer

        ''' <summary>Los términos (las cuotas) del préstamo están calculados.</summary>
        Public Event completedTermsCalculation()

        ''' <summary>El contrato que se está creando o editando (el mismo que PTent.aContract).</summary>
        Public curContract As loanBase.unContrato = Nothing
        ''' <summary>La fecha de inicio guardada del préstamo, antes de moverla a la próxima fecha de pago.</summary>
        Public fechaInicial As Date = Today
        ''' <summary>Parámetro roundMesesA30Dias: un mes es de 30 días al pasar días a meses.</summary>
        Public redondearMesesA30Dias As Boolean = False
        ''' <summary>La fórmula de cálculo elegida en el menú de fórmulas.</summary>
        Public oIncurrimientos As Incurrimiento = Incurrimiento.Amortizado

        ''' <summary>Las cuotas del último cálculo, sin guardar, con su impuesto y su seguro.</summary>
        Public cuotasNuevas As prestamosDS.spCuotasDataTable = Nothing
        Public impuestosCuotasNuevas(-1) As Decimal
        Public segurosCuotasNuevas(-1) As Decimal
        Public totalCuotasNuevas As Decimal = 0

        ''' <summary>En la lista de cuotas, el vencimiento y la fecha de saldo con el día de la semana y el mes en letras.</summary>
        Public fechaDeVencimientoLarga As Boolean = False
        Public fechaDeSaldoLarga As Boolean = False

        ' Estados de un cargo en spPagosView (saldado; desactivado, que no se cobrará: gris en la
        ' lista), y el tipo de cobro de los gastos. Un cargo pendiente (0) no es ninguno de ellos.
        Public Const Procesado As Short = 4
        Public Const NoPagado As Short = 5
        Protected Const curCostosCuotaCobro As Short = TipoDeCobro.Gasto

        Private curFormaDePagos As FrecuenciaDePagos = FrecuenciaDePagos.mensual

#Region "Configuración"
        Protected ReadOnly Property developingMachine As Boolean
            Get
                Return curConf.developingMachine
            End Get
        End Property

        Protected ReadOnly Property displayMessages As Boolean
            Get
                Return curConf.displayMessages
            End Get
        End Property

        Protected ReadOnly Property decimalPlaces As Integer
            Get
                Return curConf.decimalPlaces
            End Get
        End Property

        Protected ReadOnly Property curMoneda As String
            Get
                Return curConf.curMoneda
            End Get
        End Property

        Protected Function toDecimal(texto As String) As Decimal
            Return curConf.toDecimal(texto)
        End Function

        Protected Function shortFecha(fecha As Date) As String
            Return curConf.shortFecha(fecha)
        End Function

        Protected Function readDate(fecha As Date) As String
            Return curConf.readDate(fecha)
        End Function
#End Region

        ''' <summary>La forma de pago de las cuotas; también queda en la fila del contrato.</summary>
        Public Property formaDePagos As FrecuenciaDePagos
            Get
                Return curFormaDePagos
            End Get
            Set(value As FrecuenciaDePagos)
                curFormaDePagos = value
                If curContract IsNot Nothing AndAlso curContract.PrestamoRow IsNot Nothing Then
                    curContract.PrestamoRow.FrecuenciaDePagos = value
                End If
            End Set
        End Property

        ''' <summary>La ventana principal del control (su campo público PTent).</summary>
        Private ReadOnly Property oPresTent As Global.GarveLin.frmPresTent
            Get
                Dim oControl As Object = Me
                Return CType(oControl.PTent, Global.GarveLin.frmPresTent)
            End Get
        End Property

        ''' <summary>Los préstamos de la empresa (PTent.oLoans).</summary>
        Protected ReadOnly Property oPrestamos As ProBase.loanDocuments
            Get
                Return oPresTent.oLoans
            End Get
        End Property

        ''' <summary>Este motor de cálculo, para los formularios que recalculan un préstamo (frmRefinanciar).</summary>
        Public Function oCoreCredit() As coreCredits
            Return Me
        End Function

        ''' <summary>Un control del formulario por su nombre, o Nothing.</summary>
        Private Function controlDe(nombre As String) As System.Windows.Forms.Control
            Dim encontrados() As System.Windows.Forms.Control = Me.Controls.Find(nombre, True)
            If encontrados.Length = 0 Then Return Nothing
            Return encontrados(0)
        End Function

        ''' <summary>curContract, o el contrato de PTent cuando aún no se ha copiado aquí.</summary>
        Private Function contratoActual() As loanBase.unContrato
            If curContract Is Nothing Then curContract = oPresTent.aContract
            Return curContract
        End Function

        ''' <summary>
        ''' Pone en el título del cuadro de términos el código del préstamo que se crea y su modo
        ''' (Nuevo, Refinanciamiento, ... en el orden de cbxModoDePrestamo).
        ''' </summary>
        Public Sub updatePrestamoIDDisplay(ByVal PTent As Global.GarveLin.frmPresTent, ByRef titulo As String, ByVal modoDePrestamo As Byte)
            Dim modoTexto As String = CStr(modoDePrestamo)
            Try
                Dim cbxModo As System.Windows.Forms.ComboBox = TryCast(controlDe("cbxModoDePrestamo"), System.Windows.Forms.ComboBox)
                If cbxModo IsNot Nothing AndAlso modoDePrestamo < cbxModo.Items.Count Then modoTexto = cbxModo.Items(modoDePrestamo).ToString
                titulo = "Términos del Préstamo " & PTent.aContract.curPrestamoID & " (" & modoTexto & ")"
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Calcula los términos del préstamo con la fórmula (oIncurrimientos) y la forma de pago
        ''' (formaDePagos) elegidas: las cuotas con su capital, interés, impuesto, seguro y fecha
        ''' quedan en cuotasNuevas, los montos en la fila del contrato, y las casillas reciben los
        ''' valores calculados con formato. Al terminar avisa con completedTermsCalculation.
        ''' </summary>
        ''' <param name="intereses">Por ciento de interés al mes.</param>
        ''' <param name="reTerm">True: el término (meses) sale de las cuotas; False: las cuotas salen del término escrito.</param>
        ''' <param name="porcentageMoratorio">Por ciento de mora al mes sobre la cuota atrasada.</param>
        Public Sub calculateTerms(ByVal loans As loanBase.loanManager, ByRef montoAprobado As String, ByRef costoDeCierre As String, ByRef intereses As String,
                                  ByVal reTerm As Boolean, ByRef termino As String, ByRef cuotas As String, ByRef graciaMoratoriaCuota As String,
                                  ByRef montoPrestamo As String, ByRef pagos As String, ByRef montoTotal As String, ByRef graciaMoratoria As String,
                                  ByRef montoMesMoratorio As String, ByRef porcentageMoratorio As String, ByRef montoCuotaMoratoria As String)
            Dim decimales As Integer = curConf.decimalPlaces
            Dim oContrato As loanBase.unContrato = Nothing
            Dim oRow As prestamosDS.spPrestamosRow = Nothing
            Dim formula As Integer = CInt(oIncurrimientos)
            Try
                If loans Is Nothing Then loans = New loanBase.loanManager
                oContrato = contratoActual()
                oRow = oContrato.PrestamoRow

                Dim aprobado As Decimal = curConf.toDecimal(montoAprobado)
                Dim costo As Decimal = curConf.toDecimal(costoDeCierre)
                Dim tasa As Decimal = curConf.toDecimal(intereses)
                Dim cantidad As Integer = 0
                Integer.TryParse(curConf.toDigits(cuotas), cantidad)
                Dim mesesDeTermino As Decimal = curConf.toDecimal(termino)
                Dim fraccion As Decimal = loans.fraccionDeMes(formaDePagos, redondearMesesA30Dias)

                If aprobado <= 0 Then Throw New ArgumentException("Escriba el monto emitido del préstamo.")
                If tasa < 0 Then Throw New ArgumentException("El interés no puede ser negativo.")

                ' Alquiler, subscripción y arrendamiento no llevan interés.
                Select Case formula
                    Case Incurrimiento.ChargeBacks, Incurrimiento.Subscripcion, Incurrimiento.Arrendamiento
                        tasa = 0
                End Select

                ' Con reTerm en False las cuotas salen del término escrito.
                If Not reTerm And mesesDeTermino > 0 And fraccion > 0 Then cantidad = CInt(Math.Max(1, Math.Round(mesesDeTermino / fraccion)))
                If cantidad < 1 Then Throw New ArgumentException("La cantidad de cuotas debe ser mayor que cero.")

                ' El costo de cierre se financia (entra en el monto del contrato) salvo que el
                ' contrato diga otro modo de cobrarlo.
                Dim capital As Decimal = aprobado
                If CInt(oContrato.modoCostoDeCierre) = 0 Then capital += costo

                oRow.MontoPorPagos = 0
                oRow.MontoEstimadoAlTermino = 0
                If formula = Incurrimiento.Personalizado Then
                    ' Personalizado deja escribir el monto del contrato, el término, el total y la cuota.
                    If curConf.toDecimal(montoPrestamo) > 0 Then capital = curConf.toDecimal(montoPrestamo)
                    oRow.MontoEstimadoAlTermino = curConf.toDecimal(montoTotal)
                    oRow.MontoPorPagos = curConf.toDecimal(pagos)
                End If

                oRow.MontoAprobado = aprobado
                oRow.CostosDeCierre = costo
                oRow.MontoPrestamo = capital
                oRow.Interes = tasa
                oRow.CantidadDeCuotas = cantidad
                oRow.FrecuenciaDePagos = formaDePagos
                oRow.Incurrimiento = CShort(formula)
                oRow.excluirDiasFestivos = oContrato.excluirDiasFestivos

                cuotasNuevas = loans.calcularCuotas(oRow, redondearMesesA30Dias, decimales)

                ' Impuesto y seguro de cada cuota.
                ReDim impuestosCuotasNuevas(cantidad - 1)
                ReDim segurosCuotasNuevas(cantidad - 1)
                If oContrato.implementarImpuesto Then
                    For i As Integer = 0 To cantidad - 1
                        Dim oCuota As prestamosDS.spCuotasRow = cuotasNuevas(i)
                        impuestosCuotasNuevas(i) = loans.calcularImpuesto(loans.baseDeImpuesto(oContrato.curTipoDeImpuesto, formula, oCuota.Principal, oCuota.Interes),
                                                                          oContrato.porcentajeImpuestos, oContrato.ImpuestosMontoMinimo, decimales)
                    Next
                End If
                If oContrato.curSeguroRow IsNot Nothing Then
                    ' El costo del seguro se reparte en sus cuotas (o en todas); la última lleva el redondeo.
                    Dim cuotasDeSeguro As Integer = oContrato.curSeguroRow.CantidadDeCuotas
                    If cuotasDeSeguro < 1 Or cuotasDeSeguro > cantidad Then cuotasDeSeguro = cantidad
                    Dim porCuota As Decimal = loans.redondear(oContrato.curSeguroRow.MontoCosto / cuotasDeSeguro, decimales)
                    For i As Integer = 0 To cuotasDeSeguro - 1
                        segurosCuotasNuevas(i) = porCuota
                    Next
                    segurosCuotasNuevas(cuotasDeSeguro - 1) += oContrato.curSeguroRow.MontoCosto - porCuota * cuotasDeSeguro
                End If

                Dim totalIntereses As Decimal = 0
                totalCuotasNuevas = 0
                For i As Integer = 0 To cantidad - 1
                    totalIntereses += cuotasNuevas(i).Interes
                    totalCuotasNuevas += cuotasNuevas(i).Monto + impuestosCuotasNuevas(i) + segurosCuotasNuevas(i)
                Next

                ' La cuota es la primera (la de mayor monto en las fórmulas de cuota fija o descendente).
                Dim pagoPorCuota As Decimal = cuotasNuevas(0).Monto
                If Not (formula = Incurrimiento.Personalizado And mesesDeTermino > 0) Or reTerm = False Then
                    mesesDeTermino = cantidad * fraccion
                End If
                If formula = Incurrimiento.Personalizado Then
                    ' El interés mensual que resulta del total escrito.
                    If mesesDeTermino > 0 Then tasa = Math.Round(totalIntereses / capital / mesesDeTermino * 100D, 4)
                    oRow.Interes = tasa
                End If

                Dim porcientoMora As Decimal = curConf.toDecimal(porcentageMoratorio)
                Dim diasDeGracia As Integer = 0, mesesDeGracia As Integer = 0
                Integer.TryParse(curConf.toDigits(graciaMoratoriaCuota), diasDeGracia)
                Integer.TryParse(curConf.toDigits(graciaMoratoria), mesesDeGracia)
                ' La mora de un mes sobre una cuota atrasada, y la de una cuota en su período.
                Dim moraPorMes As Decimal = loans.redondear(pagoPorCuota * porcientoMora / 100D, decimales)
                Dim moraPorCuota As Decimal = loans.redondear(moraPorMes * fraccion, decimales)

                oRow.Termino = Math.Round(mesesDeTermino, 2)
                oRow.MontoPorPagos = pagoPorCuota
                oRow.MontoEstimadoAlTermino = totalCuotasNuevas
                oRow.FrecuenciaMoratoria = diasDeGracia
                oRow.perdonMoratorioTermino = CShort(mesesDeGracia)
                oRow.PorcentajeMoratorio = porcientoMora
                oRow.PorcionMoratoriaPorCuota = moraPorCuota

                montoAprobado = FormatCurrency(aprobado, decimales)
                costoDeCierre = FormatCurrency(costo, decimales)
                intereses = curConf.smoothDecimals(tasa) & "%"
                termino = curConf.smoothDecimals(oRow.Termino)
                cuotas = CStr(cantidad)
                graciaMoratoriaCuota = CStr(diasDeGracia)
                montoPrestamo = FormatCurrency(capital, decimales)
                pagos = FormatCurrency(pagoPorCuota, decimales)
                montoTotal = FormatCurrency(totalCuotasNuevas, decimales)
                graciaMoratoria = CStr(mesesDeGracia)
                montoMesMoratorio = FormatCurrency(moraPorMes, decimales)
                porcentageMoratorio = curConf.smoothDecimals(porcientoMora) & "%"
                montoCuotaMoratoria = FormatCurrency(moraPorCuota, decimales)

                RaiseEvent completedTermsCalculation()
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.developingMachine, Nothing)
                Throw
            End Try
        End Sub

        ''' <summary>Muestra en listCuotasNuevas las cuotas del último cálculo.</summary>
        Public Sub distributeCuotasNuevas()
            Dim listCuotasNuevas As System.Windows.Forms.ListView = Nothing
            Dim decimales As Integer = curConf.decimalPlaces
            Try
                listCuotasNuevas = TryCast(controlDe("listCuotasNuevas"), System.Windows.Forms.ListView)
                If listCuotasNuevas Is Nothing Then Exit Sub
                listCuotasNuevas.BeginUpdate()
                listCuotasNuevas.Items.Clear()
                If cuotasNuevas Is Nothing Then Exit Sub

                For i As Integer = 0 To cuotasNuevas.Count - 1
                    Dim oCuota As prestamosDS.spCuotasRow = cuotasNuevas(i)
                    Dim oItem As New System.Windows.Forms.ListViewItem(CStr(oCuota.Numero))
                    ' Número, Pago (cuota, impuesto y seguro), Vence El, Capital, Intereses, Impuestos.
                    oItem.SubItems.Add(FormatCurrency(oCuota.Monto + impuestosCuotasNuevas(i) + segurosCuotasNuevas(i), decimales))
                    oItem.SubItems.Add(curConf.shortFecha(oCuota.Fecha))
                    oItem.SubItems.Add(FormatCurrency(oCuota.Principal, decimales))
                    oItem.SubItems.Add(FormatCurrency(oCuota.Interes, decimales))
                    oItem.SubItems.Add(FormatCurrency(impuestosCuotasNuevas(i), decimales))
                    listCuotasNuevas.Items.Add(oItem)
                Next

                Dim cuotasNuevasBox As System.Windows.Forms.Control = controlDe("cuotasNuevasBox")
                If cuotasNuevasBox IsNot Nothing Then
                    cuotasNuevasBox.Text = "Cuotas: " & cuotasNuevas.Count & "   Total a pagar: " & FormatCurrency(totalCuotasNuevas, decimales)
                End If
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True, Nothing)
            Finally
                If listCuotasNuevas IsNot Nothing Then listCuotasNuevas.EndUpdate()
            End Try
        End Sub

        ''' <summary>
        ''' Recalcula los términos con lo escrito en las casillas, como lo hace Enter en la casilla
        ''' de cuotas, y con distribuir en True muestra las cuotas nuevas.
        ''' </summary>
        Public Sub recalcularLosPagos(ByVal distribuir As Boolean)
            Dim cantidad As Integer = 0
            Dim interes As Decimal = 0
            Try
                If curContract Is Nothing AndAlso (oPresTent Is Nothing OrElse oPresTent.aContract Is Nothing) Then
                    Debug.debugg.handleMessage("Debe comenzar un nuevo Préstamo para calcular Préstamos con estas casillas.")
                    Exit Sub
                End If

                Dim txtMontoAprobado As System.Windows.Forms.Control = controlDe("txtMontoAprobado")
                Dim txtCostoDeCierre As System.Windows.Forms.Control = controlDe("txtCostoDeCierre")
                Dim txtIntereses As System.Windows.Forms.Control = controlDe("txtIntereses")
                Dim txtTermino As System.Windows.Forms.Control = controlDe("txtTermino")
                Dim txtCuotas As System.Windows.Forms.Control = controlDe("txtCuotas")
                Dim txtGraciaMoratoriaCuota As System.Windows.Forms.Control = controlDe("txtGraciaMoratoriaCuota")
                Dim txtMontoPrestamo As System.Windows.Forms.Control = controlDe("txtMontoPrestamo")
                Dim txtPagos As System.Windows.Forms.Control = controlDe("txtPagos")
                Dim txtMontoTotal As System.Windows.Forms.Control = controlDe("txtMontoTotal")
                Dim txtGraciaMoratoria As System.Windows.Forms.Control = controlDe("txtGraciaMoratoria")
                Dim txtMontoMesMoratorio As System.Windows.Forms.Control = controlDe("txtMontoMesMoratorio")
                Dim txtPorcentageMoratorio As System.Windows.Forms.Control = controlDe("txtPorcentageMoratorio")
                Dim txtMontoCuotaMoratoria As System.Windows.Forms.Control = controlDe("txtMontoCuotaMoratoria")

                ' Como en Enter sobre las cuotas: sin cuotas, sin interés o sin monto no hay cálculo.
                If txtCuotas.Text = Nothing Or txtIntereses.Text = Nothing Or txtMontoAprobado.Text = Nothing Then Exit Sub
                Integer.TryParse(curConf.toDigits(txtCuotas.Text), cantidad)
                If cantidad > 0 And Decimal.TryParse(CStr(curConf.toDecimal(txtIntereses.Text)), interes) Then
                    txtCuotas.Text = CStr(cantidad)
                    calculateTerms(oPresTent.oLoans.oLoans, txtMontoAprobado.Text, txtCostoDeCierre.Text, txtIntereses.Text, True, txtTermino.Text, txtCuotas.Text,
                                   txtGraciaMoratoriaCuota.Text, txtMontoPrestamo.Text, txtPagos.Text, txtMontoTotal.Text, txtGraciaMoratoria.Text,
                                   txtMontoMesMoratorio.Text, txtPorcentageMoratorio.Text, txtMontoCuotaMoratoria.Text)
                    If distribuir Then distributeCuotasNuevas()
                End If
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

    End Class

End Namespace
