Namespace Global.CalcularAlumnosDatosFacultad
    ''' <summary>
    ''' The facultad's student calculations. Estadisticas911 creates it with its connection string
    ''' and facultad and calls nothing on it.
    ''' </summary>
    Public Class CalcularFacade
        Private ReadOnly _connectionString As String
        Private ReadOnly _facultad As String

        Public Sub New(connectionString As String, facultad As String)
            _connectionString = connectionString
            _facultad = facultad
        End Sub
    End Class

    Public Class Escuela
        ''' <summary>
        ''' The educational levels under which the school cycles are kept.
        ''' </summary>
        Public Enum NivelEducativo
            Superior = 6
        End Enum
    End Class
End Namespace
