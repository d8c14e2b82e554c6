Namespace Global.CoreDB

    ''' <summary>Los TableAdapters de la empresa que se pasan a un contrato o a un formulario (oLoans.coreDataCopy).</summary>
    Public Class coreData

        ''' <summary>
        ''' Each field is created when a coreData is constructed, so every instance holds its own
        ''' ten adapters. Code that wants the same adapters must pass the same instance.
        ''' </summary>
        Public spSolicitudesTA As New prestamosDSTableAdapters.spSolicitudesTableAdapter
        Public spPrestamosTA As New prestamosDSTableAdapters.spPrestamosTableAdapter
        Public spTiposDePrestamosTA As New prestamosDSTableAdapters.spTiposDePrestamosTableAdapter
        Public spImpuestoPrestamosTA As New prestamosDSTableAdapters.spImpuestoPrestamosTableAdapter
        Public spClientesTA As New ClientesDSTableAdapters.spClientesTableAdapter
        Public spIDCardsTA As New ClientesDSTableAdapters.spIDCardsTableAdapter
        Public spEmpleadosTA As New RecursosHDSTableAdapters.spEmpleadosTableAdapter
        Public spOficinasTA As New RecursosHDSTableAdapters.spOficinasTableAdapter
        Public spSegurosTA As New segurosDSTableAdapters.spSegurosTableAdapter
        ''' <summary>
        ''' Unlike the other nine, this adapter has no namespace prefix because it is declared
        ''' directly in CoreDB.
        ''' </summary>
        Public spParametrosTA As New spParametrosTableAdapter

    End Class

End Namespace
