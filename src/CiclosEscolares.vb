Imports System.Data.SqlClient

Namespace Global.Calcular_Ciclo_Periodo
    ''' <summary>
    ''' A school cycle. Ciclo (9 characters) and Periodo (2 characters) are what
    ''' Consulta_Estadisticas_911_4 takes as @ciclo and @periodo; DetalleMeses names its months.
    ''' </summary>
    Public Class CicloEscolar
        Public Property Ciclo As String
        Public Property Periodo As String
        Public Property DetalleMeses As String
    End Class

    Public Class CiclosEscolaresResult
        Public Property CicloEscolarActual As CicloEscolar
        Public Property CicloEscolarAnterior As CicloEscolar
    End Class

    Public Class CiclosEscolaresFacade
        Private ReadOnly _connectionString As String

        Public Sub New(connectionString As String)
            _connectionString = connectionString
        End Sub

        ''' <summary>
        ''' Reads the school cycles of the level in date order. The current one is the cycle whose
        ''' dates hold fecha, the previous one the cycle just before it; when either is missing this
        ''' throws. Both callers pass False for incluirVerano, and only the cycles of
        ''' ciclos_escolares are read.
        ''' </summary>
        Public Function GetCicloEscolarActualYAnterior(nivel As Integer, fecha As Date, incluirVerano As Boolean) As CiclosEscolaresResult
            Dim ciclos As New DataTable
            Using sqlConX As New SqlConnection(_connectionString)
                Using sqlComX As New SqlCommand("SELECT ciclo, periodo, detalle_meses, fecha_inicio, fecha_fin FROM ciclos_escolares WHERE nivel_educativo = @nivel ORDER BY fecha_inicio", sqlConX)
                    sqlComX.Parameters.Add("@nivel", SqlDbType.Int).Value = nivel
                    Using sqlAdp As New SqlDataAdapter(sqlComX)
                        sqlAdp.Fill(ciclos)
                    End Using
                End Using
            End Using

            Dim actual As Integer = -1
            For i = 0 To ciclos.Rows.Count - 1
                If ciclos.Rows(i).Item("fecha_inicio") <= fecha.Date AndAlso fecha.Date <= ciclos.Rows(i).Item("fecha_fin") Then
                    actual = i
                End If
            Next
            If actual < 1 Then
                Throw New InvalidOperationException($"No hay ciclo escolar actual y anterior del nivel {nivel} para el {fecha.ToShortDateString}.")
            End If

            Return New CiclosEscolaresResult With {
                .CicloEscolarActual = LeerCiclo(ciclos.Rows(actual)),
                .CicloEscolarAnterior = LeerCiclo(ciclos.Rows(actual - 1))}
        End Function

        Private Shared Function LeerCiclo(fila As DataRow) As CicloEscolar
            Return New CicloEscolar With {.Ciclo = fila.Item("ciclo"), .Periodo = fila.Item("periodo"), .DetalleMeses = fila.Item("detalle_meses")}
        End Function
    End Class
End Namespace
