Imports System.IO

''' <summary>Miembros de la ventana principal que sus partes llaman.</summary>
Partial Public Class frmPresTent

    ''' <summary>
    ''' Descarga el parche de esa versión de la dirección que la configuración urlDeParches
    ''' indica y lo ejecuta; quien llama termina el programa después.
    ''' </summary>
    Private Sub actualizarConParche(version As Short)
        Dim archivo As String = Path.Combine(Config.curConf.dataDir, "Parches", "parche" & version & ".exe")
        Directory.CreateDirectory(Path.GetDirectoryName(archivo))
        My.Computer.Network.DownloadFile(Config.curConf.urlDeParches.TrimEnd("/"c) & "/parche" & version & ".exe", archivo, "", "", True, 60 * 1000, True)
        Process.Start(archivo)
    End Sub

End Class
