' Clicking buscarPrestamoToolStrip runs buscarCuenta, and any exception it throws goes to
' Debug.debugg.debugLog instead of escaping the click handler.
Partial Public Class DepositsControl
    Inherits System.Windows.Forms.UserControl

    Private Sub buscarContratoToolStrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buscarPrestamoToolStrip.Click
        Try
            buscarCuenta()
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

End Class
