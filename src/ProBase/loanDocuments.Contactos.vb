Imports CoreDB
Imports coreTypes

Namespace Global.ProBase

    ''' <summary>Los datos de contacto de clientes, empleados y oficinas: direcciones, teléfonos, correos, identificaciones y estado civil.</summary>
    Partial Public Class loanDocuments

        ''' <summary>
        ''' Crea las tablas de contactos de las que los formularios piden filas nuevas
        ''' (spDireccionesTable.NewspDireccionesRow y las demás).
        ''' </summary>
        Public Sub New()
            spDireccionesTable = New ContactsDS.spDireccionesDataTable
            spTelefoniaTable = New ContactsDS.spTelefoniaDataTable
            spEmailTable = New ContactsDS.spEmailDataTable
            spEmpleoTable = New ContactsDS.spEmpleoDataTable
            spReferenciaTable = New ContactsDS.spReferenciasDataTable
        End Sub

#Region "Direcciones"

        ''' <summary>
        ''' La dirección corriente de esa clase (la última registrada) de la entidad, o Nothing si no
        ''' tiene ninguna.
        ''' </summary>
        Public Function retrieveDireccionRow(entidadID As Long, entidad As Entidades, estado As estadoDeDireccion) As ContactsDS.spDireccionesRow
            Dim oDirecciones As ContactsDS.spDireccionesDataTable = spDireccionesTA.spDireccionesEntidadIDEstado(entidadID, CShort(entidad), CShort(estado))
            If oDirecciones.Count = 0 Then Return Nothing
            Return oDirecciones(oDirecciones.Count - 1)
        End Function

        ''' <summary>
        ''' La dirección corriente de esa clase, escrita completa; deja su fila en spDireccionesRow
        ''' (Nothing y "" si la entidad no tiene ninguna).
        ''' </summary>
        Public Function retrieveDireccion(entidadID As Long, entidad As Entidades, estado As estadoDeDireccion) As String
            spDireccionesRow = retrieveDireccionRow(entidadID, entidad, estado)
            Return retrieveDireccion(spDireccionesRow)
        End Function

        ''' <summary>La dirección de la fila escrita completa: calle, sector, ciudad, provincia, país y código postal.</summary>
        Public Function retrieveDireccion(direccionRow As ContactsDS.spDireccionesRow) As String
            If direccionRow Is Nothing Then Return ""
            Dim texto As String = unirPartes(direccionRow.Direccion, direccionRow.Sector, direccionRow.Ciudad, direccionRow.Provincia, direccionRow.Pais)
            If Not String.IsNullOrWhiteSpace(direccionRow.CodigoPostal) Then texto = unirPartes(texto, "C.P. " & direccionRow.CodigoPostal.Trim)
            Return texto
        End Function

        ''' <summary>La dirección corriente de esa clase en corto: la calle y el sector.</summary>
        Public Function retrieveDireccionShort(entidadID As Long, entidad As Entidades, estado As estadoDeDireccion) As String
            Dim oDireccion As ContactsDS.spDireccionesRow = retrieveDireccionRow(entidadID, entidad, estado)
            If oDireccion Is Nothing Then Return ""
            Return unirPartes(oDireccion.Direccion, oDireccion.Sector)
        End Function

        ''' <summary>Las partes que tienen texto, separadas por comas.</summary>
        Private Shared Function unirPartes(ParamArray partes() As String) As String
            Return String.Join(", ", partes.Where(Function(p) Not String.IsNullOrWhiteSpace(p)).Select(Function(p) p.Trim))
        End Function

#End Region

#Region "Teléfonos y correos"

        ''' <summary>
        ''' Los teléfonos vigentes de esa clase (residencia, celular, trabajo) de la entidad: con
        ''' todos, cada uno separado por comas; si no, el último registrado. "" si no tiene.
        ''' </summary>
        Public Function retrieveTel(entidadID As Long, entidad As Entidades, tipo As EstadoTelefonico, todos As Boolean) As String
            Dim oNumeros As List(Of String) = spTelefoniaTA.spTelefoniaEntidadID(entidadID, CShort(entidad)).Rows.Cast(Of ContactsDS.spTelefoniaRow).
                                              Where(Function(t) t.Tipo = tipo AndAlso t.Estado = 1 AndAlso Not String.IsNullOrWhiteSpace(t.Numero)).
                                              Select(Function(t) t.Numero.Trim).ToList
            If oNumeros.Count = 0 Then Return ""
            If todos Then Return String.Join(", ", oNumeros)
            Return oNumeros(oNumeros.Count - 1)
        End Function

        ''' <summary>El correo vigente de esa clase (personal o de trabajo) de la entidad, el último registrado; "" si no tiene.</summary>
        Public Function retrieveEmailAddress(entidadID As Long, entidad As Entidades, tipo As EstadoDeEmail) As String
            Dim oCorreo As ContactsDS.spEmailRow = spEmailTA.spEmailEntidadID(entidadID, CShort(entidad)).Rows.Cast(Of ContactsDS.spEmailRow).
                                                   Where(Function(c) c.Tipo = tipo AndAlso c.Estado = 1 AndAlso Not String.IsNullOrWhiteSpace(c.Email)).
                                                   LastOrDefault
            Return If(oCorreo Is Nothing, "", oCorreo.Email.Trim)
        End Function

#End Region

#Region "Identificaciones"

        ''' <summary>
        ''' Los formatos de identificación por los que se buscan clientes, uno por tipo de documento
        ''' (TipoDeID de spIDCards); cada uno lleva IDFormatRow.Nombre e IDFormatRow.IDFormatID.
        ''' </summary>
        Public Function retrieveIDFormats() As Object()
            Dim oFormatos As New List(Of Object)
            For Each tipo As eTipoDeID In [Enum].GetValues(GetType(eTipoDeID))
                oFormatos.Add(New IDFormat(New IDFormatRow With {.IDFormatID = tipo, .Nombre = nombreDeTipoDeID(tipo)}))
            Next
            Return oFormatos.ToArray
        End Function

        ''' <summary>El nombre del tipo de documento de identidad.</summary>
        Public Shared Function nombreDeTipoDeID(tipoDeID As Integer) As String
            Select Case tipoDeID
                Case eTipoDeID.CedulaDeIdentidad
                    Return "Cédula de Identidad"
                Case eTipoDeID.pasaporte
                    Return "Pasaporte"
                Case Else
                    Return "Identificación " & tipoDeID
            End Select
        End Function

        ''' <summary>
        ''' La identificación de ese tipo de la entidad, como "Cédula de Identidad No. ...": la
        ''' principal, o si ninguna lo es, la última registrada; "" si no tiene.
        ''' </summary>
        Public Function retrieveIDDescription(entidadID As Long, entidad As Entidades, tipoDeID As Integer) As String
            Dim oCard As ClientesDS.spIDCardsRow = spIDCardsTA.spIDCardsEntidad(entidadID, CShort(entidad)).Rows.Cast(Of ClientesDS.spIDCardsRow).
                                                   Where(Function(c) c.TipoDeID = tipoDeID AndAlso Not String.IsNullOrWhiteSpace(c.Numero)).
                                                   OrderBy(Function(c) If(c.Estado = estadosDeIDCard.Principal, 1, 0)).ThenBy(Function(c) c.IDCardID).
                                                   LastOrDefault
            If oCard Is Nothing Then Return ""
            Return nombreDeTipoDeID(oCard.TipoDeID) & " No. " & oCard.Numero.Trim
        End Function

        ''' <summary>
        ''' Los números de las identificaciones de la entidad: las principales (todas, con todas, o
        ''' si ninguna es principal). Uno solo va sin más; varios llevan cada uno su tipo.
        ''' </summary>
        Public Function retrieveIDsDescription(entidadID As Long, entidad As Entidades, todas As Boolean) As String
            Dim oCards As List(Of ClientesDS.spIDCardsRow) = spIDCardsTA.spIDCardsEntidad(entidadID, CShort(entidad)).Rows.Cast(Of ClientesDS.spIDCardsRow).
                                                             Where(Function(c) Not String.IsNullOrWhiteSpace(c.Numero)).ToList
            If Not todas AndAlso oCards.Any(Function(c) c.Estado = estadosDeIDCard.Principal) Then
                oCards = oCards.Where(Function(c) c.Estado = estadosDeIDCard.Principal).ToList
            End If
            If oCards.Count = 0 Then Return ""
            If oCards.Count = 1 Then Return oCards(0).Numero.Trim
            Return String.Join(", ", oCards.Select(Function(c) c.Numero.Trim & " (" & nombreDeTipoDeID(c.TipoDeID) & ")"))
        End Function

#End Region

#Region "Estado civil y fechas"

        ''' <summary>El estado civil del cliente, en el género del cliente.</summary>
        Public Function retrieveEstadoCivil(clienteRow As ClientesDS.spClientesRow) As String
            Return nombreDeEstadoCivil(clienteRow.EstadoCivil, clienteRow.Genero)
        End Function

        ''' <summary>
        ''' El estado civil del empleado, en su género; "" mientras spEmpleados no tenga la columna
        ''' EstadoCivil.
        ''' </summary>
        Public Function retrieveEstadoCivil(empleadoRow As RecursosHDS.spEmpleadosRow) As String
            If Not empleadoRow.Table.Columns.Contains("EstadoCivil") OrElse IsDBNull(empleadoRow("EstadoCivil")) Then Return ""
            Return nombreDeEstadoCivil(CShort(empleadoRow("EstadoCivil")), empleadoRow.Genero)
        End Function

        ''' <summary>
        ''' El nombre del estado civil (columna EstadoCivil: 0 soltero, 1 casado, 2 divorciado,
        ''' 3 viudo, 4 unión libre), en femenino o masculino según el género (Generos).
        ''' </summary>
        Private Shared Function nombreDeEstadoCivil(estadoCivil As Short, genero As Short) As String
            Dim femenino As Boolean = (genero = Generos.femenino)
            Select Case estadoCivil
                Case 0
                    Return If(femenino, "soltera", "soltero")
                Case 1
                    Return If(femenino, "casada", "casado")
                Case 2
                    Return If(femenino, "divorciada", "divorciado")
                Case 3
                    Return If(femenino, "viuda", "viudo")
                Case 4
                    Return "en unión libre"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>La fecha en números, con el formato de fechas de la empresa (parámetro FormatoFecha, o el de la configuración).</summary>
        Public Function getfecha(fecha As Date) As String
            Dim formato As String = CStr(downloadParametro(Parametros.FormatoFecha, Config.curConf.dateFormat))
            If String.IsNullOrWhiteSpace(formato) Then formato = Config.curConf.dateFormat
            Return fecha.ToString(formato)
        End Function

#End Region

    End Class

    ''' <summary>Un formato de identificación de la lista de búsqueda de clientes; se muestra por su nombre.</summary>
    Public Class IDFormat

        Public IDFormatRow As IDFormatRow

        Public Sub New(formatoRow As IDFormatRow)
            IDFormatRow = formatoRow
        End Sub

        Public Overrides Function ToString() As String
            Return IDFormatRow.Nombre
        End Function

    End Class

    ''' <summary>Los datos de un formato de identificación: el tipo de documento (TipoDeID de spIDCards) y su nombre.</summary>
    Public Class IDFormatRow
        Public IDFormatID As Integer
        Public Nombre As String
    End Class

End Namespace
