' Stand-in for Microsoft Word's automation interface (the "Word.Application" ProgId and
' Microsoft.Office.Interop.Word), written for GarveLin. Word is not available here: a document is
' a plain UTF-8 text template whose placeholders Find/Replace fills, Save/SaveAs write the text to
' the file, and PrintOut writes a copy of it into the print folder (Application.printFolder).
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    ''' <summary>
    ''' The Word application. CreateObject("Word.Application") finds it by its ProgId. It keeps the
    ''' open documents and the Selection; there is no window, so Visible, ScreenUpdating,
    ''' WindowState and Activate only keep their values.
    ''' </summary>
    <ProgId("Word.Application")>
    <ComVisible(True)>
    Public Class Application

        Private Shared carpetaDeImpresion As String = Nothing

        ''' <summary>
        ''' Folder where PrintOut leaves its copies. Unless it is set, it is the folder named by the
        ''' environment variable GARVELIN_PRINTDIR, or "Impresiones" under the system temp folder.
        ''' </summary>
        Public Shared Property printFolder As String
            Get
                If Not String.IsNullOrEmpty(carpetaDeImpresion) Then Return carpetaDeImpresion
                Dim desdeEntorno As String = Environment.GetEnvironmentVariable("GARVELIN_PRINTDIR")
                If Not String.IsNullOrEmpty(desdeEntorno) Then Return desdeEntorno
                Return Path.Combine(Path.GetTempPath(), "Impresiones")
            End Get
            Set(value As String)
                carpetaDeImpresion = value
            End Set
        End Property

        Private ReadOnly oDocumentos As Documents
        Private ReadOnly oSeleccion As Selection
        Private ReadOnly oOpciones As New Options()
        Private terminada As Boolean = False

        Public Sub New()
            oDocumentos = New Documents(Me)
            oSeleccion = New Selection(Me)
        End Sub

        Public Property Visible As Boolean = False

        Public Property ScreenUpdating As Boolean = True

        Public Property WindowState As WdWindowState = WdWindowState.wdWindowStateNormal

        Public ReadOnly Property Options As Options
            Get
                Return oOpciones
            End Get
        End Property

        Public ReadOnly Property Documents As Documents
            Get
                comprobarAbierta()
                Return oDocumentos
            End Get
        End Property

        ''' <summary>The selection of the active document (its insertion point and its Find).</summary>
        Public ReadOnly Property Selection As Selection
            Get
                comprobarAbierta()
                Return oSeleccion
            End Get
        End Property

        ''' <summary>The document opened or added last that is still open.</summary>
        Public ReadOnly Property ActiveDocument As Document
            Get
                comprobarAbierta()
                If oDocumentos.lista.Count = 0 Then
                    Throw New InvalidOperationException("No hay ningún documento abierto en Word.")
                End If
                Return oDocumentos.lista(oDocumentos.lista.Count - 1)
            End Get
        End Property

        Friend ReadOnly Property documentosAbiertos As List(Of Document)
            Get
                Return oDocumentos.lista
            End Get
        End Property

        ''' <summary>No window to bring forward: nothing to do.</summary>
        Public Sub Activate()
        End Sub

        ''' <summary>
        ''' Closes every open document (saving it first when SaveChanges is True) and ends this
        ''' instance: afterwards Documents, Selection and ActiveDocument can no longer be used.
        ''' </summary>
        Public Sub Quit(Optional SaveChanges As Object = Nothing)
            If terminada Then Return
            For Each oDoc As Document In documentosAbiertos.ToArray()
                oDoc.Close(SaveChanges)
            Next
            terminada = True
        End Sub

        Private Sub comprobarAbierta()
            If terminada Then
                Throw New InvalidOperationException("Esta instancia de Word ya se cerró (Quit).")
            End If
        End Sub

    End Class

    ''' <summary>Application.Options: only the setting the program turns off and on.</summary>
    Public Class Options

        Public Property CheckSpellingAsYouType As Boolean = True

    End Class

End Namespace
