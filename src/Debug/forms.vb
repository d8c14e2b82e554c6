Namespace Global.Debug

    ''' <summary>Activación de la licencia.</summary>
    Public Class frmLincense
        Inherits System.Windows.Forms.Form

        Public Sub New(oDataBase As CoreDB.DataBase, oCredenciales As coreTypes.credentias, credenciales As coreTypes.credentias)
            Text = "Licencia"
        End Sub

    End Class

    ''' <summary>Asistencia remota.</summary>
    Public Class frmAcRemoto
        Inherits System.Windows.Forms.Form

        Public Sub New()
            Text = "Asistencia Remota"
        End Sub

    End Class

    ''' <summary>Participar en mejorar el programa: activa el registro de depuración.</summary>
    Public Class frmEnableDebug
        Inherits System.Windows.Forms.Form

        Public Sub New()
            Text = "Participar en Mejorar"
        End Sub

    End Class

    ''' <summary>Acerca del programa.</summary>
    Public Class frmACerca
        Inherits System.Windows.Forms.Form

        Friend lblDBName As New Label With {.AutoSize = True, .Location = New Point(12, 160)}
        Friend logoPictureBox As New PictureBox With {.Location = New Point(12, 12), .Size = New Size(300, 140), .SizeMode = PictureBoxSizeMode.Zoom}

        Public Sub New()
            Text = "Acerca de " & Application.ProductName
            ClientSize = New Size(324, 220)
            Controls.Add(logoPictureBox)
            Controls.Add(lblDBName)
            Controls.Add(New Label With {.AutoSize = True, .Location = New Point(12, 186), .Text = Application.ProductName & " " & Application.ProductVersion})
        End Sub

    End Class

End Namespace
