''' <summary>
''' The program's start: opens Estadisticas911 with the connection string and the facultad of the
''' program's settings (App.config).
''' </summary>
Module Inicio
    Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New Estadisticas911(Configuration.ConfigurationManager.ConnectionStrings("SIAE").ConnectionString,
                                            Configuration.ConfigurationManager.AppSettings("facultad")))
    End Sub
End Module
