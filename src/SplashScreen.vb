''' <summary>
''' Pantalla de presentación: el logo y el título y la versión de la aplicación. La muestra el
''' marco de la aplicación al arrancar (My.Forms.SplashScreen) y frmLogin la vuelve a crear.
''' </summary>
Partial Public NotInheritable Class SplashScreen

    Private Sub SplashScreen_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Sin título en la información del ensamblado se muestra el nombre del ensamblado.
        If My.Application.Info.Title <> "" Then
            lblTitulo.Text = My.Application.Info.Title
        Else
            lblTitulo.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        lblVersion.Text = String.Format(lblVersion.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
    End Sub

End Class
