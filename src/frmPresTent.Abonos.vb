' Builds the tooltip text that lists the payments (abonos), legal costs, moras and seguro
' collected for a loan installment. It also starts the collections reports (informes de cobros)
' for an employee picked from a list. readAbonos works from the in-memory installment views and
' payment table held by ManageLoan. readAbonosYCostos queries payments by installment ID and then
' walks those views to find the matching installment. Both methods write ManageLoan.curCuotaView
' and read the shared mora views, so later calls see the state they leave behind. The two report
' methods chain modal dialogs before handing the selection to oLoans.
Imports Config
Imports CoreBase
Imports DocPortes
Imports CoreDB
Imports Documentos.Creditos
Imports ProBase
Imports coreTech
Imports coreTypes
Imports Debug
Imports System.Data.OleDb

Partial Public Class frmPresTent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the payments for the installment shown at listViewIndex from ManageLoan.curAbonosTable
    ''' and appends one numbered line per matching row to msg. It then adds the mora total from
    ''' oMorasViews and shows the text in descriptionTip at the cursor. While creatingInforme is
    ''' set, only the old tooltip is hidden; no views are changed and nothing is shown. Errors are
    ''' logged and rethrown to the caller.
    ''' </summary>
    Public Sub readAbonos(ByVal CuotaID As Long, ByVal abonoTipo As TipoDeCobro, _
                          ByVal cuotaNumero As String, ByVal PrestamoID As String, _
                          ByVal listViewIndex As Integer)

        Dim msg As String = Nothing
        Dim totalAbonos As Decimal = 0

        Dim AbonosFound As Boolean = False

        ' Starts at 1 because it is the number printed before each listed payment and is raised
        ' after it; the closing summary reports abonosCount - 1.
        Dim abonosCount As Integer = 1

        Dim abonoDias As Decimal = 0D
        Dim hayAbonoDias As Boolean = False
        Dim hayAbonos As Boolean = False

        Dim abonoMoratorio As Decimal = 0D
        ' Running amount collected for the installment: every listed payment plus, further down,
        ' the moras total.
        Dim abonoAFecha As Decimal = 0D
        Dim cuotaNumberT As Short = -1
        Dim cuotaNumberA As Short = 0

        Try

            ' Hides the tooltip from a previous row first, so a row with nothing to report leaves
            ' nothing on screen.
            descriptionTip.Hide(Me)
            If Not creatingInforme Then

                ' For a legal-cost row, CuotaID holds the CostosLegalesID rather than an
                ' installment ID. The cost line goes first, and hayAbonoDias later switches the
                ' title to "Costos y Abonos".
                If abonoTipo = TipoDeCobro.costoLegales Then

                    ' Loads into the shared oLoans fields; FindByCostosLegalesID is the
                    ' typed-table key lookup, so it returns the row whose key equals CuotaID.
                    oLoans.spCostosLegalesTable = oLoans.spCostosLegalesTA.spCostoLegalID(CuotaID)
                    If oLoans.spCostosLegalesTable.Count > 0 Then
                        oLoans.spCostosLegalesRow = oLoans.spCostosLegalesTable.FindByCostosLegalesID(CuotaID)
                        msg += "Costo de: " _
                                 & FormatCurrency(oLoans.spCostosLegalesRow.Costo, oConfig.decimalPlaces) _
                                 & " por: " _
                                 & oLoans.spTipoDeCostosTA.spRetrieveTipoDeCosto(oLoans.spCostosLegalesRow.TipoDeCosto) _
                                 & ControlChars.NewLine _
                                 & ControlChars.NewLine

                        hayAbonoDias = True
                        AbonosFound = True
                        descriptionTip.ToolTipTitle = "Costos para el préstamo " & oLoans.spCostosLegalesRow.PrestamoID

                    End If
                End If

                ' The view at index 0 is taken here whatever listViewIndex is, and its
                ' seguroCuotaNumero below decides which branch runs. The row's installment view
                ' is at listViewIndex + 1 (slot 0 is the placeholder), while the row's paid seguro
                ' is kept at listViewIndex (LoanControl.Cuotas); past the end of oCuotaViews
                ' curCuotaView is left empty, and then no abonos or moras are gathered at all.
                If listViewIndex + 1 < ManageLoan.oCuotaViews.Length Then
                    ManageLoan.curCuotaView = ManageLoan.oCuotaViews.GetValue(0)
                Else
                    ManageLoan.curCuotaView = Nothing
                End If

                'buscar los abonos a la siguiente cuota, aparte de abonos de dias -- ojooo a la cuota, se supone de seguro.
                If Not IsNothing(ManageLoan.curCuotaView) Then
                    ' The seguroCuotaNumero of view 0 selects the layout. A value of 0 means the
                    ' row's seguro data sits in the view one slot before its installment view;
                    ' otherwise the installment view carries its own seguroCuotaID.
                    If ManageLoan.curCuotaView.seguroCuotaNumero = 0 Then
                        ' From here on curCuotaView is the row's installment view, and it stays in
                        ' ManageLoan for the mora lookup below and for readAbonosYCostos.
                        ManageLoan.curCuotaView = ManageLoan.oCuotaViews.GetValue(listViewIndex + 1)
                        Dim oSeguroView As loanBase.cuotasView = ManageLoan.oCuotaViews.GetValue(listViewIndex)
                        ' The loop variable is the shared oLoans.spAbonosRow field, so after the
                        ' loop it is left on the last payment row visited. Rows are matched only
                        ' by CuotaID and TipoDeAbono.
                        For Each oLoans.spAbonosRow In ManageLoan.curAbonosTable

                            ' A row is counted here only when its CuotaID is the row's
                            ' seguroCuotaID and its type is seguro. Other types on that ID are
                            ' ignored.
                            If oLoans.spAbonosRow.CuotaID = oSeguroView.seguroCuotaID _
                                    And oLoans.spAbonosRow.TipoDeAbono = TipoDeCobro.seguro Then

                                msg += abonosCount.ToString & ") " _
                                    & curConf.toPhrase(System.Enum.GetName(GetType(coreTypes.TipoDeCobro), oLoans.spAbonosRow.TipoDeAbono)) _
                                    & " de " _
                                    & FormatCurrency(oLoans.spAbonosRow.Abono, oConfig.decimalPlaces) _
                                    & " cobrados el " _
                                    & oConfig.readDate(oLoans.spAbonosRow.FechaTransaccion) _
                                    & " en el recibo " _
                                    & oLoans.spAbonosRow.Recibo & ControlChars.NewLine

                                abonoAFecha += oLoans.spAbonosRow.Abono
                                abonosCount += 1
                                AbonosFound = True
                                ' The title and the running subtotal line are rewritten for each
                                ' seguro row matched; payments of 30 and 20 print a subtotal of 30
                                ' after the first and 50 after the second. Seguro matches set
                                ' AbonosFound but not hayAbonos, so with only seguro rows the
                                ' closing summary is skipped and this title remains.
                                descriptionTip.ToolTipTitle = "Abonos para el préstamo " & PrestamoID & " en la cuota de seguro " & oSeguroView.seguroCuotaNumero
                                msg += ControlChars.NewLine & "Hasta la fecha se ha cobrado " _
                                        & FormatCurrency(abonoAFecha, oConfig.decimalPlaces) _
                                         & " en seguros para esta cuota." & ControlChars.NewLine

                            End If
                            ' Legal-cost payments are looked up only when the installment has a
                            ' cost installment, that is when costoCuotaID is above zero.
                            If ManageLoan.curCuotaView.costoCuotaID > 0 Then
                                If oLoans.spAbonosRow.CuotaID = ManageLoan.curCuotaView.costoCuotaID _
                                            And oLoans.spAbonosRow.TipoDeAbono = TipoDeCobro.costoLegales Then

                                    msg += abonosCount.ToString & ") " _
                                        & curConf.toPhrase(System.Enum.GetName(GetType(coreTypes.TipoDeCobro), oLoans.spAbonosRow.TipoDeAbono)) _
                                        & " de " _
                                        & FormatCurrency(oLoans.spAbonosRow.Abono, oConfig.decimalPlaces) _
                                        & " cobrados el " _
                                        & oConfig.readDate(oLoans.spAbonosRow.FechaTransaccion) _
                                        & " en el recibo " _
                                        & oLoans.spAbonosRow.Recibo & ControlChars.NewLine

                                    abonoAFecha += oLoans.spAbonosRow.Abono
                                    abonosCount += 1
                                    hayAbonos = True

                                End If
                            End If

                            'cuotas con amortizacion
                            If oLoans.spAbonosRow.CuotaID = ManageLoan.curCuotaView.cuotaID Then
                                If oLoans.spAbonosRow.TipoDeAbono = TipoDeCobro.abonoDeCuotas _
                                                Or oLoans.spAbonosRow.TipoDeAbono = TipoDeCobro.abonoDeCuotasMasSeguro _
                                                        Or oLoans.spAbonosRow.TipoDeAbono = TipoDeCobro.costoLegalesMasMoras Then

                                    msg += abonosCount.ToString & ") " _
                                        & curConf.toPhrase(System.Enum.GetName(GetType(coreTypes.TipoDeCobro), oLoans.spAbonosRow.TipoDeAbono)) _
                                        & " de " _
                                        & FormatCurrency(oLoans.spAbonosRow.Abono, oConfig.decimalPlaces) _
                                        & " cobrados el " _
                                        & oConfig.readDate(oLoans.spAbonosRow.FechaTransaccion) _
                                        & " en el recibo " _
                                        & oLoans.spAbonosRow.Recibo & ControlChars.NewLine

                                    abonoAFecha += oLoans.spAbonosRow.Abono
                                    abonosCount += 1
                                    hayAbonos = True

                                End If
                            End If

                        Next
                    Else

                        ' In this layout the installment view carries its own costoCuotaID and
                        ' seguroCuotaID, so every lookup uses curCuotaView. If GetValue fails, for
                        ' example on a negative index, the exception is swallowed and curCuotaView
                        ' stays at view 0.
                        Try
                            ManageLoan.curCuotaView = ManageLoan.oCuotaViews.GetValue(listViewIndex + 1)
                        Catch ex As Exception : End Try
                        If Not IsNothing(ManageLoan.curCuotaView) Then
                            For Each oLoans.spAbonosRow In ManageLoan.curAbonosTable
                                If ManageLoan.curCuotaView.costoCuotaID > 0 Then
                                    'buscar los abonos a la cuota de costos
                                    If oLoans.spAbonosRow.CuotaID = ManageLoan.curCuotaView.costoCuotaID _
                                                    And oLoans.spAbonosRow.TipoDeAbono = TipoDeCobro.costoLegales Then

                                        msg += abonosCount.ToString & ") " _
                                            & curConf.toPhrase(System.Enum.GetName(GetType(coreTypes.TipoDeCobro), oLoans.spAbonosRow.TipoDeAbono)) _
                                            & " de " _
                                            & FormatCurrency(oLoans.spAbonosRow.Abono, oConfig.decimalPlaces) _
                                            & " cobrados el " _
                                            & oConfig.readDate(oLoans.spAbonosRow.FechaTransaccion) _
                                            & " en el recibo " _
                                            & oLoans.spAbonosRow.Recibo & ControlChars.NewLine

                                        abonoAFecha += oLoans.spAbonosRow.Abono
                                        abonosCount += 1
                                        hayAbonos = True

                                    End If
                                End If
                                Dim abonosToSeguro_ As Boolean = False
                                ' Unlike the other branch, a seguro match here also sets
                                ' hayAbonos, so it counts toward the closing summary.
                                If ManageLoan.curCuotaView.seguroCuotaID > 0 Then
                                    'buscar los abonos a la siguiente cuota, aparte de abonos de dias -- ojooo a la cuota, se supone de seguro.
                                    If oLoans.spAbonosRow.CuotaID = ManageLoan.curCuotaView.seguroCuotaID _
                                                    And oLoans.spAbonosRow.TipoDeAbono = TipoDeCobro.seguro Then
                                        msg += abonosCount.ToString & ") " _
                                            & curConf.toPhrase(System.Enum.GetName(GetType(coreTypes.TipoDeCobro), oLoans.spAbonosRow.TipoDeAbono)) _
                                            & " de " _
                                            & FormatCurrency(oLoans.spAbonosRow.Abono, oConfig.decimalPlaces) _
                                            & " cobrados el " _
                                            & oConfig.readDate(oLoans.spAbonosRow.FechaTransaccion) _
                                            & " en el recibo " _
                                            & oLoans.spAbonosRow.Recibo & ControlChars.NewLine

                                        abonoAFecha += oLoans.spAbonosRow.Abono
                                        abonosCount += 1
                                        hayAbonos = True
                                    End If
                                End If

                                'cuotas con amortizacion
                                If oLoans.spAbonosRow.CuotaID = ManageLoan.curCuotaView.cuotaID Then
                                    If oLoans.spAbonosRow.TipoDeAbono = TipoDeCobro.abonoDeCuotas _
                                                    Or oLoans.spAbonosRow.TipoDeAbono = TipoDeCobro.abonoDeCuotasMasSeguro _
                                                            Or oLoans.spAbonosRow.TipoDeAbono = TipoDeCobro.costoLegalesMasMoras Then

                                        msg += abonosCount.ToString & ") " _
                                            & curConf.toPhrase(System.Enum.GetName(GetType(coreTypes.TipoDeCobro), oLoans.spAbonosRow.TipoDeAbono)) _
                                            & " de " _
                                            & FormatCurrency(oLoans.spAbonosRow.Abono, oConfig.decimalPlaces) _
                                            & " cobrados el " _
                                            & oConfig.readDate(oLoans.spAbonosRow.FechaTransaccion) _
                                            & " en el recibo " _
                                            & oLoans.spAbonosRow.Recibo & ControlChars.NewLine

                                        abonoAFecha += oLoans.spAbonosRow.Abono
                                        abonosCount += 1
                                        hayAbonos = True
                                    End If
                                End If
                            Next
                        End If
                    End If

                End If


                If Not IsNothing(ManageLoan.curCuotaView) Then
                    ' oMorasViews is indexed by installment number, not by list position. A
                    ' cuotaNumero past its length makes GetValue throw, and the outer handler logs
                    ' and rethrows that exception.
                    ManageLoan.curMorasView = ManageLoan.oMorasViews.GetValue(ManageLoan.curCuotaView.cuotaNumero)
                    If Not IsNothing(ManageLoan.curMorasView) Then
                        debugg.handleMessage("cuotaNumerooo " & ManageLoan.curCuotaView.cuotaNumero & " listViewIndex " & listViewIndex & " PrestamoID " & PrestamoID _
                                            & vbNewLine _
                                        & "  ManageLoan.curCuotaView.cuotaNumero " & ManageLoan.curCuotaView.cuotaNumero _
                                        & "  ManageLoan.curCuotaView.seguroCuotaID " & ManageLoan.curCuotaView.seguroCuotaID _
                                        & "  ManageLoan.curMorasView.cuotaNumero " & ManageLoan.curMorasView.cuotaNumero _
                                        & "  ManageLoan.curCuotaView.costoCuotaID " & ManageLoan.curCuotaView.costoCuotaID _
                                        & "  ManageLoan.oMorasViews.Length " & ManageLoan.oMorasViews.Length _
                                        & "  ManageLoan.curCuotaView.cuotaID " & ManageLoan.curCuotaView.cuotaID _
                                        & "  ManageLoan.curAbonosTable.Count " & ManageLoan.curAbonosTable.Count _
                                        , "readAbonos", curConf.developingMachine, curConf.developingMachine)
                        ' Moras are reported as one total, not itemised, and are added to
                        ' abonoAFecha without raising abonosCount. For example, payments of 100
                        ' and 50 plus 20 in moras read "2 abonos" with a total of 170.
                        If ManageLoan.curMorasView.moraCuotaID > 0 And ManageLoan.curMorasView.abonosAMoras > 0 Then

                            hayAbonos = True
                            msg += ControlChars.NewLine & "Hasta la fecha se ha cobrado " _
                                    & FormatCurrency(ManageLoan.curMorasView.abonosAMoras, oConfig.decimalPlaces) _
                                     & " en moras para esta cuota - elija " & ControlChars.NewLine _
                                     & """Manejar Moras"" en el menú de las cuotas para más detalles." & ControlChars.NewLine
                            abonoAFecha += ManageLoan.curMorasView.abonosAMoras
                        End If
                    End If
                End If

                If hayAbonos Then

                    ' The count is abonosCount - 1 because the counter began at 1.
                    msg += ControlChars.NewLine _
                            & (abonosCount - 1).ToString _
                            & " abonos a la cuota " _
                            & cuotaNumero & " para completar un total de " _
                            & FormatCurrency(abonoAFecha, oConfig.decimalPlaces)

                    ' hayAbonoDias is set only by the legal-cost lookup above, so it selects the
                    ' combined costs-and-payments title.
                    If hayAbonoDias Then
                        descriptionTip.ToolTipTitle = "Costos y Abonos para el préstamo " & PrestamoID & " en la cuota " & cuotaNumero
                    Else
                        If hayAbonos Then descriptionTip.ToolTipTitle = "Abonos para el préstamo " & PrestamoID & " en la cuota " & cuotaNumero
                    End If
                    AbonosFound = True
                End If

                If AbonosFound Then
                    ' Each Show with a 1 ms duration briefly displays the wide underscore line at
                    ' the cursor point before the real message, which stays for 10000 ms.
                    descriptionTip.Show(" _____________________________________________________________________________________________________________                                          .", Me, getcurPoint, 1)
                    descriptionTip.Show(" _____________________________________________________________________________________________________________                                          .", Me, getcurPoint, 1)
                    descriptionTip.Show(" _____________________________________________________________________________________________________________                                          .", Me, getcurPoint, 1)
                    descriptionTip.Show(msg, Me, getcurPoint, 10000)
                End If
            End If

        Catch ex As Exception

            ' Logs according to curConf.displayMessages and rethrows, so the caller still sees the
            ' failure.
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Builds the same tooltip as readAbonos, keyed by cuotaID. For legal costs it loads the cost
    ''' row. Otherwise it queries that installment's payments from the database and walks
    ''' oCuotaViews to leave ManageLoan.curCuotaView on the installment numbered cuotaNumero. The
    ''' mora and seguro totals come from curMorasView and curSegurosView, which this method reads
    ''' but never sets, so earlier calls must have set them.
    ''' </summary>
    Public Sub readAbonosYCostos(ByVal cuotaID As Long, ByVal abonoTipo As TipoDeCobro, _
                          ByVal cuotaNumero As String, ByVal PrestamoID As String)

        Dim msg As String = Nothing
        Dim totalAbonos As Decimal = 0

        Dim AbonosFound As Boolean = False

        Dim abonosCount As Integer = 1

        Dim abonoDias As Decimal = 0D
        Dim hayAbonoDias As Boolean = False
        Dim hayAbonos As Boolean = False

        Dim abonoMoratorio As Decimal = 0D
        Dim abonoAFecha As Decimal = 0D
        Dim cuotaNumberT As Short = -1
        Dim cuotaNumberA As Short = 0

        Try

            descriptionTip.Hide(Me)
            debugg.handleMessage("cuotaNumero " & cuotaNumero & " cuotaID " & cuotaID & " abonoTipo " & abonoTipo.ToString & " PrestamoID " & PrestamoID, "AbonosInfo", curConf.developingMachine, False)
            If Not creatingInforme Then

                ' For legal costs no payment query runs and curCuotaView is not moved, so the mora
                ' and seguro checks below compare against whatever view an earlier call left. A
                ' cost with no matching mora or seguro view ends with "0 abonos" and a zero total.
                If abonoTipo = TipoDeCobro.costoLegales Then

                    oLoans.spCostosLegalesTable = oLoans.spCostosLegalesTA.spCostoLegalID(cuotaID)
                    If oLoans.spCostosLegalesTable.Count > 0 Then
                        oLoans.spCostosLegalesRow = oLoans.spCostosLegalesTable.FindByCostosLegalesID(cuotaID)
                        msg += "Costo de: " _
                                 + FormatCurrency(oLoans.spCostosLegalesRow.Costo, oConfig.decimalPlaces) _
                                 + " por: " _
                                 + oLoans.spTipoDeCostosTA.spRetrieveTipoDeCosto(oLoans.spCostosLegalesRow.TipoDeCosto) _
                                 + ControlChars.NewLine _
                                 + ControlChars.NewLine

                        ' Totals start from zero; the cost amount is shown but never added to
                        ' abonoAFecha.
                        abonoDias = 0
                        abonoMoratorio = 0
                        abonoAFecha = 0
                        hayAbonoDias = True
                        AbonosFound = True
                        descriptionTip.ToolTipTitle = "Costos para el préstamo " & oLoans.spCostosLegalesRow.PrestamoID

                    End If
                Else

                    'buscar los abonos a la siguiente cuota, aparte de abonos de dias -- ojooo a la cuota, se supone de seguro.
                    oLoans.spAbonosTable = oLoans.spAbonosTA.spAbonosCuotaIDTiposNotEstado(cuotaID, estados.cuotaPagadaPormora, estados.cuotaPagada, estados.abonoACuotas, estados.cuotaCostosPagada)

                    If oLoans.spAbonosTable.Count > 0 Then
                        If abonoTipo = TipoDeCobro.costoLegales Then msg += "Abonos: " & vbNewLine
                        For Each oLoans.spAbonosRow In oLoans.spAbonosTable
                            ' Reversed payments are neither numbered nor totalled. For example,
                            ' rows of 100, 40 (reversed) and 60 are listed as 1) and 2), and
                            ' abonoAFecha becomes 160.
                            If Not oLoans.spAbonosRow.Estado = estados.reversed Then
                                msg += abonosCount.ToString + ") " _
                                + curConf.toPhrase(System.Enum.GetName(GetType(coreTypes.TipoDeCobro), oLoans.spAbonosRow.TipoDeAbono)) _
                                + " de " _
                                + FormatCurrency(oLoans.spAbonosRow.Abono, oConfig.decimalPlaces) _
                                + " cobrados el " _
                                + oConfig.readDate(oLoans.spAbonosRow.FechaTransaccion) _
                                + " en el recibo " _
                                + oLoans.spAbonosRow.Recibo + ControlChars.NewLine

                                abonoAFecha += oLoans.spAbonosRow.Abono
                                abonosCount += 1
                                AbonosFound = True
                                hayAbonos = True
                            End If
                        Next
                    End If

                    ' The control variable is the shared ManageLoan.curCuotaView, so where this
                    ' loop stops decides which view the rest of this method and later callers see.
                    ' It stops at the view whose cuotaNumero equals the parsed number, or earlier
                    ' at a view numbered 0.
                    For Each ManageLoan.curCuotaView In ManageLoan.oCuotaViews
                        If curConf.developingMachine Then debugg.handleMessage("curCuotaView.cuotaNumero " & ManageLoan.curCuotaView.cuotaNumero _
                                                                                & " estado " & ManageLoan.curCuotaView.cuotaEstado _
                                                                                & " totalCobrado " & ManageLoan.curCuotaView.totalCobrado _
                                                                                & " pagoCobrado " & ManageLoan.curCuotaView.pagoCobrado _
                                                                                & " cuotaNumero " & cuotaNumero _
                                                                                & " abonoMoratorio " & ManageLoan.curCuotaView.abonoMoratorio _
                                                                                & " descuentoMoratorio " & ManageLoan.curCuotaView.DescuentosMoratorios _
                                                                                & " morasCobradas " & ManageLoan.curCuotaView.abonosAMoras, "AbonosInfo", curConf.developingMachine, False)

                        ' The installment number arrives as text. When it does not parse as a
                        ' Short, neither test runs, no Exit For happens and cuotaNumberT is set to
                        ' 0.
                        If Short.TryParse(cuotaNumero, cuotaNumberT) Then
                            If ManageLoan.curCuotaView.cuotaNumero = cuotaNumberT Then
                                ' showAbono gates whether the view's mora and seguro amounts are
                                ' copied into abonoMoratorio and abonoDias.
                                If ManageLoan.curCuotaView.showAbono Then
                                    abonoMoratorio = ManageLoan.curCuotaView.abonosAMoras
                                    abonoDias = ManageLoan.curCuotaView.abonoASeguros
                                End If
                                Exit For
                            ElseIf ManageLoan.curCuotaView.cuotaNumero = 0 Then
                                If ManageLoan.curCuotaView.showAbono Then abonoDias = ManageLoan.curCuotaView.abonoASeguros
                                Exit For
                            End If
                        End If
                        cuotaNumberA += 1
                    Next

                End If

                If Not abonoTipo = TipoDeCobro.costoLegales Then
                End If

                ' The mora total is added only when curMorasView has the same installment number
                ' as curCuotaView. As in readAbonos, it appears as one line and raises the total
                ' but not the count. This check dereferences curCuotaView, so one must be set.
                If Not IsNothing(ManageLoan.curMorasView) Then
                    If ManageLoan.curCuotaView.cuotaNumero = ManageLoan.curMorasView.cuotaNumero Then

                        hayAbonoDias = True
                        AbonosFound = True
                        hayAbonos = True

                        msg += ControlChars.NewLine & "Hasta la fecha se ha cobrado " _
                                & FormatCurrency(ManageLoan.curMorasView.abonosAMoras, oConfig.decimalPlaces) _
                                & " en moras para esta cuota - elija ""Desglose Moratorio"" en el menú de las cuotas para más detalles." & ControlChars.NewLine
                        abonoAFecha += ManageLoan.curMorasView.abonosAMoras
                    End If
                End If

                ' Same rule for seguro: when the installment numbers agree,
                ' curSegurosView.cuotaAbono is appended and added to the total.
                If Not IsNothing(ManageLoan.curSegurosView) Then
                    If ManageLoan.curCuotaView.cuotaNumero = ManageLoan.curSegurosView.cuotaNumero Then

                        hayAbonoDias = True
                        AbonosFound = True
                        hayAbonos = True

                        msg += ControlChars.NewLine & "Hasta la fecha se ha cobrado " _
                                & FormatCurrency(ManageLoan.curSegurosView.cuotaAbono, oConfig.decimalPlaces) _
                                & " en seguros para esta cuota." & vbNewLine
                        abonoAFecha += ManageLoan.curSegurosView.cuotaAbono
                    End If
                End If

                If AbonosFound Then

                    ' The count covers only listed payments, while the total also includes mora
                    ' and seguro amounts. For example, payments of 100 and 60 plus 25 in moras
                    ' read "2 abonos" with a total of 185.
                    msg += ControlChars.NewLine _
                            & (abonosCount - 1).ToString _
                            & " abonos a la cuota " _
                            & cuotaNumero & " para completar un total de " _
                            & FormatCurrency(abonoAFecha, oConfig.decimalPlaces)

                    ' Here the combined title depends on abonoTipo directly rather than on
                    ' hayAbonoDias, which the mora and seguro checks above also set.
                    If abonoTipo = TipoDeCobro.costoLegales Then
                        descriptionTip.ToolTipTitle = "Costos y Abonos para el préstamo " & PrestamoID & " en la cuota " & cuotaNumero
                    Else
                        If hayAbonos Then descriptionTip.ToolTipTitle = "Abonos para el préstamo " & PrestamoID & " en la cuota " & cuotaNumero
                    End If
                    AbonosFound = True
                End If

                If AbonosFound Then
                    ' A 1 ms wide placeholder line comes before the real message, which is shown
                    ' for 10000 ms at the cursor.
                    descriptionTip.Show("                                                                                                                                             .", Me, getcurPoint, 1)
                    descriptionTip.Show(msg, Me, getcurPoint, 10000)
                End If
            End If

        Catch ex As Exception

            debugg.debugLog(ex, curConf.displayMessages, Nothing)
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Opens the employee picker over coreDataCopy as a modal child of this form. When an employee
    ''' is chosen, it sets paraGerente and asks oLoans for the collections report for that
    ''' employee's name, Cargo and ID.
    ''' </summary>
    Public Sub informeDeCobros()
        Try

            Dim iList As New frmItemList(oLoans.coreDataCopy, oConfig, loadingOption.cargarEmpleados)

            iList.Owner = Me
            iList.ShowDialog()
            ' Cancelling is raised as an exception, which the handler below logs and rethrows to
            ' the caller.
            If iList.operacionCancelada Then Throw New Exception("La operación ha sido cancelada.")
            ' The report runs only when individualID differs from its type's default; otherwise
            ' the method returns without a report.
            If Not iList.individualID = Nothing Then
                ' paraGerente is a form-level flag set before the report call; it is not cleared
                ' afterwards.
                paraGerente = True
                oLoans.InformeDeCobros(iList.individualName, iList.curEmpleadoRow.Cargo, iList.individualID)
            End If

        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same report up to a cut-off date. The date picker comes first, then the employee
    ''' picker, and the chosen date is passed as the last argument.
    ''' </summary>
    Public Sub informeDeCobrosHasta()
        Try
            ' The default cut-off is oLoans.currentDate with its time part dropped; it is kept
            ' when the picker reports no chosen date.
            Dim Fecha As System.DateTime = oLoans.currentDate.Date
            Dim _frmCalendar As New frmCalendar(oConfig, oLoans.currentTime)
            ' The calendar opens at the current cursor point.
            _frmCalendar.Top = getcurPoint.Y
            _frmCalendar.Left = getcurPoint.X
            ' calendarTopText lives on the shared oConfig passed to the calendar, so it is set
            ' before ShowDialog and keeps this value afterwards.
            oConfig.calendarTopText = "Hasta "
            _frmCalendar.ShowDialog()
            ' Cancelling the calendar ends quietly with a debug message, whereas cancelling the
            ' employee picker below throws.
            If _frmCalendar.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            ' selectedaDate tells whether selectedDate holds a user choice; if not, the default
            ' cut-off stays.
            If oConfig.selectedaDate Then Fecha = oConfig.selectedDate

            Dim iList As New frmItemList(oLoans.coreDataCopy, oConfig, loadingOption.cargarEmpleados)

            iList.Owner = Me
            iList.ShowDialog()
            ' As in informeDeCobros, cancelling the employee picker throws, and the handler logs
            ' and rethrows it.
            If iList.operacionCancelada Then Throw New Exception("La operación ha sido cancelada.")
            If Not iList.individualID = Nothing Then
                paraGerente = True
                ' The employee's name, Cargo and ID are passed together with the cut-off date
                ' chosen above.
                oLoans.InformeDeCobrosHasta(iList.individualName, iList.curEmpleadoRow.Cargo, iList.individualID, Fecha)
            End If

        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
            Throw ex
        End Try
    End Sub


End Class
