Namespace Global.PresTion

    ''' <summary>Las preferencias del programa.</summary>
    Public Class frmPresTion
        Inherits System.Windows.Forms.Form
    End Class

End Namespace
