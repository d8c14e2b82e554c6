Namespace Global.CoreDB

    ''' <summary>Las credenciales de la base de datos de la empresa.</summary>
    Public Class frmCompDBCred
        Inherits System.Windows.Forms.Form

        Private oDataBase As DataBase

        Public Sub New(oDataBase As DataBase)
            Me.oDataBase = oDataBase
            Text = "Credenciales de la Base de Datos"
        End Sub

    End Class

    ''' <summary>Las empresas de esta instalación: cada una con su llave de configuraciones.</summary>
    Public Class frmEmpresasManager
        Inherits System.Windows.Forms.Form

        Public lastCorpSelected As String = Config.curConf.softwareRegRoot
        Private oDataBase As DataBase

        Public Sub New(oDataBase As DataBase, oConfig As Config.curConf)
            Me.oDataBase = oDataBase
            Text = "Empresas"
        End Sub

    End Class

End Namespace
