Namespace Global.CoreBase

    ''' <summary>Prepara la automatización de documentos de oficina.</summary>
    Public Class frmAutoOffice
        Inherits System.Windows.Forms.Form
    End Class

End Namespace
