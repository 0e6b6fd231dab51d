' The SQL Server stand-in's data and the answers computed from them (see Servidor.vb). The data
' are three comma-separated files with a header line, dates as yyyy-MM-dd:
'   ciclos.csv    nivel,ciclo,periodo,detalle_meses,fecha_inicio,fecha_fin
'   carreras.csv  clave_carrera,nombre,clave_sep911 (empty: the career has no clave SEP 911)
'   alumnos.csv   clave_unica,nombre,sexo,clave_carrera,fecha_ingreso,promedio_general,
'                 promedio_semestre,fecha_egreso,fecha_titulacion,fecha_baja (empty: none)
Imports System.Globalization

Public Class Datos
    ''' <summary>Consulta_Estadisticas_911_4 counts the students of higher education.</summary>
    Private Const NivelSuperior As Integer = 6

    Private ReadOnly ciclos As List(Of String())
    Private ReadOnly carreras As Dictionary(Of String, String())
    Private ReadOnly alumnos As List(Of String())

    Public Sub New(carpeta As String)
        ciclos = Leer(carpeta, "ciclos.csv").OrderBy(Function(c) Fecha(c(4))).ToList()
        carreras = Leer(carpeta, "carreras.csv").ToDictionary(Function(c) c(0))
        alumnos = Leer(carpeta, "alumnos.csv")
    End Sub

    Private Shared Function Leer(carpeta As String, archivo As String) As List(Of String())
        Return File.ReadAllLines(Path.Combine(carpeta, archivo)).Skip(1).Where(Function(l) l.Trim() <> "").Select(Function(l) l.Split(","c)).ToList()
    End Function

    ''' <summary>A date of the data, or DBNull where the field is empty.</summary>
    Private Shared Function Fecha(texto As String) As Object
        If texto = "" Then Return DBNull.Value
        Return Date.ParseExact(texto, "yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Numero(texto As String) As Object
        If texto = "" Then Return DBNull.Value
        Return Double.Parse(texto, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A table of the given column names and types, in pairs.</summary>
    Private Shared Function Tabla(ParamArray columnas() As Object) As DataTable
        Dim resultado As New DataTable
        For i = 0 To columnas.Length - 1 Step 2
            resultado.Columns.Add(CStr(columnas(i)), CType(columnas(i + 1), Type))
        Next
        Return resultado
    End Function

    ''' <summary>The school cycles query: the cycles of the level, in date order.</summary>
    Public Function CiclosEscolares(nivel As Integer) As DataTable
        Dim resultado = Tabla("ciclo", GetType(String), "periodo", GetType(String), "detalle_meses", GetType(String), "fecha_inicio", GetType(Date), "fecha_fin", GetType(Date))
        For Each c In ciclos.Where(Function(x) CInt(x(0)) = nivel)
            resultado.Rows.Add(c(1), c(2), c(3), Fecha(c(4)), Fecha(c(5)))
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' The eight result sets of Consulta_Estadisticas_911_4, in the order of Estadisticas911.TABLAS.
    ''' A student is enrolled in the cycle @ciclo/@periodo as of @fecha_corte when they entered by
    ''' then and by the cycle's end, and had not graduated nor dropped out by the cycle's start nor
    ''' by @fecha_corte. Graduations, titlings and drop-outs count between @fechai and @fechaF.
    ''' </summary>
    Public Function ConsultaEstadisticas911(fechai As Date, fechaF As Date, fechaCorte As Date, ciclo As String, periodo As String) As List(Of DataTable)
        Dim superior = ciclos.Where(Function(c) CInt(c(0)) = NivelSuperior).ToList()
        Dim indice = superior.FindIndex(Function(c) c(1) = ciclo.Trim() AndAlso c(2) = periodo.Trim())

        Dim inscritos = Tabla("clave_unica", GetType(Integer), "nombre", GetType(String), "sexo", GetType(String), "carrera", GetType(String), "clave_sep911", GetType(String),
                              "semestre", GetType(Integer), "promedio general", GetType(Double), "promedio por semestre", GetType(Double))
        Dim conPromedio As Integer = 0
        Dim sinClaveSep911 As Boolean = False
        If indice >= 0 Then
            Dim inicio As Date = Fecha(superior(indice)(4)), fin As Date = Fecha(superior(indice)(5))
            For Each a In alumnos
                Dim ingreso As Date = Fecha(a(4))
                Dim salida = {Fecha(a(7)), Fecha(a(9))}.Where(Function(f) Not IsDBNull(f)).Select(Function(f) CDate(f)).DefaultIfEmpty(Date.MaxValue).Min()
                If ingreso <= fechaCorte AndAlso ingreso <= fin AndAlso salida > inicio AndAlso salida > fechaCorte Then
                    Dim carrera = carreras(a(3))
                    Dim semestre = indice - superior.FindIndex(Function(c) Fecha(c(5)) >= ingreso) + 1
                    inscritos.Rows.Add(CInt(a(0)), a(1), a(2), carrera(1), carrera(2), semestre, Numero(a(5)), Numero(a(6)))
                    If a(5) <> "" Then conPromedio += 1
                    If carrera(2) = "" Then sinClaveSep911 = True
                End If
            Next
        End If
        If inscritos.Rows.Count = 0 Then inscritos.Rows.Add(-1)

        Dim cicloMeses = Tabla("ciclo_meses", GetType(String))
        cicloMeses.Rows.Add(If(indice >= 0, $"{superior(indice)(1)} - {superior(indice)(2)}  {superior(indice)(3)}", $"{ciclo} - {periodo}"))

        Return New List(Of DataTable) From {
            inscritos,
            Salidas("fecha_egreso", 7, fechai, fechaF),
            Salidas("fecha_titulacion", 8, fechai, fechaF),
            Salidas("fecha_baja", 9, fechai, fechaF),
            Bandera("ciclos", superior.Where(Function(c) Fecha(c(4)) <= fechaCorte AndAlso fechaCorte <= Fecha(c(5))).Count()),
            Bandera("alumnos_promedio", conPromedio),
            cicloMeses,
            Bandera("sep911", If(sinClaveSep911, -2, 0))}
    End Function

    ''' <summary>The students whose date in the given field of alumnos.csv lies between fechai and fechaF.</summary>
    Private Function Salidas(columnaFecha As String, campo As Integer, fechai As Date, fechaF As Date) As DataTable
        Dim resultado = Tabla("clave_unica", GetType(Integer), "nombre", GetType(String), "sexo", GetType(String), "carrera", GetType(String), "clave_sep911", GetType(String), columnaFecha, GetType(Date))
        For Each a In alumnos
            Dim f = Fecha(a(campo))
            If Not IsDBNull(f) AndAlso fechai <= f AndAlso f <= fechaF Then
                resultado.Rows.Add(CInt(a(0)), a(1), a(2), carreras(a(3))(1), carreras(a(3))(2), f)
            End If
        Next
        Return resultado
    End Function

    Private Shared Function Bandera(nombre As String, valor As Integer) As DataTable
        Dim resultado = Tabla(nombre, GetType(Integer))
        resultado.Rows.Add(valor)
        Return resultado
    End Function
End Class
