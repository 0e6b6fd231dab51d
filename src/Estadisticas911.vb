' Runs the SEP 911 statistics for a start/end date range and a cut-off date, shows enrolled,
' graduated, titled and dropped students in four grids with their counts, and exports each
' non-empty grid to CSV. The cut-off date picker's handlers look up the school cycle for that date
' and keep it in _cicloEscolar, which later feeds both the stored procedure parameters and the
' export file names, so the cut-off date must be chosen before generating. Generating goes through
' a confirmation, Validar_Fechas, then Iniciar_Proceso, which asks
' Consultas_Estadisticas_SEP911_BD for a DataSet read by TABLAS index, or Nothing after an error
' message. Exporting locks the generate button until it finishes.
Imports System.Data.SqlClient
Imports CalcularAlumnosDatosFacultad

Public Class Estadisticas911
    ''' <summary>
    ''' The position of each member is the index of a result set returned by
    ''' Consulta_Estadisticas_911_4, from INSCRITOS = 0 to SEP911 = 7. Reordering or inserting
    ''' members makes every table lookup read the wrong result set.
    ''' </summary>
    Enum TABLAS
        INSCRITOS
        EGRESADOS
        TITULADOS
        BAJAS
        CICLOS
        ALUMNOS_PROMEDIO
        CICLOS_MESES
        SEP911
    End Enum
    Private ReadOnly Property _connectionString As String
    Private ReadOnly Property _facultad As String
    Private ReadOnly Property _calculaFacade As CalcularAlumnosDatosFacultad.CalcularFacade
    Private ReadOnly Property _ciclosEscolaresFacade As Calcular_Ciclo_Periodo.CiclosEscolaresFacade
    Private Property _cicloEscolar As New Calcular_Ciclo_Periodo.CicloEscolar

    ''' <summary>
    ''' With this constructor the connection string and facades stay Nothing, so the cycle lookup
    ''' throws and falls back to an empty cycle, and the query fails on Open and ends in its catch.
    ''' </summary>
    Public Sub New()

        'se llama para diseñar el formulario.
        InitializeComponent()

    End Sub
    Public Sub New(connectionString As String, facultad As String)

        'se llama para diseñar el formulario.
        InitializeComponent()

        _connectionString = connectionString
        _facultad = facultad

        _ciclosEscolaresFacade = New Calcular_Ciclo_Periodo.CiclosEscolaresFacade(connectionString)
        _calculaFacade = New CalcularFacade(connectionString, facultad)
    End Sub
    ''' <summary>
    ''' This stores the cycle of fecha, the cut-off date, in _cicloEscolar. Its Ciclo and Periodo go
    ''' to the stored procedure and into the exported file names. When no cycle is found for fecha
    ''' it stores an empty one, and the procedure then reports that no cycle holds the cut-off date.
    ''' </summary>
    Private Function ObtenerCicloEscolarActual(fecha As Date) As Boolean
        Try
            ' Only the current cycle of the returned pair is kept; the previous one is discarded.
            Dim ciclosEscolaresResult = _ciclosEscolaresFacade.GetCicloEscolarActualYAnterior(Escuela.NivelEducativo.Superior, fecha, False)
            _cicloEscolar = ciclosEscolaresResult.CicloEscolarActual
            Return True
        Catch ex As Exception
            ' After a failed lookup the cycle label reads " - " and export names carry empty cycle
            ' and period.
            _cicloEscolar = New Calcular_Ciclo_Periodo.CicloEscolar With {.Ciclo = "", .Periodo = ""}
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Flow: confirm, validate dates, query and fill the grids, then enable export.
    ''' </summary>
    Private Sub b_generar_Click(sender As Object, e As EventArgs) Handles b_generar.Click
        'Desplegar un mensaje de advertencia antes de generar
        Dim respuesta As DialogResult = MessageBox.Show(
        "Antes de continuar, es necesario haber calculado el promedio de los alumnos desde el sistema SIAE." & vbNewLine & vbNewLine &
        "Ruta: Alumnos > Calcula Promedios > Promedio normal." & vbNewLine & vbNewLine &
        "Si no ha realizado este paso, el proceso puede generar resultados incorrectos." & vbNewLine & vbNewLine &
        "¿Desea continuar de todos modos?",
        "ADVERTENCIA",
        MessageBoxButtons.YesNo,
        MessageBoxIcon.Warning
    )

        ' Si el usuario elige "No" / No, se cancela la ejecución
        If respuesta <> DialogResult.Yes Then
            ' Answering No stops before any query or grid clearing happens.
            Exit Sub
        End If


        ' Si el usuario sí acepta, seguimos con las validaciones relevantes para el proceso.
        ' Validar las fechas, que estan correctas.
        If Not Validar_Fechas(dtp_fechai.Value, dtp_fechaf.Value) Then
            ' A failed check has already shown its own warning, so the click just ends.
            Exit Sub
        End If
        Iniciar_Proceso()

        'si todo funciona bien se puede habilitar el exportar
        b_exportar.Enabled = True
        b_exportar.Refresh()
    End Sub

    ''' <summary>
    ''' Writes contenido to "&lt;nombreArchivo&gt;.txt" on the current user's desktop, replacing any
    ''' file of that name, and reports success or the exception message in a message box instead of
    ''' throwing.
    ''' </summary>
    Sub CrearTxtEnEscritorio(nombreArchivo As String, contenido As String)
        Try
            ' Obtenemos la ruta del escritorio del usuario actual
            Dim rutaEscritorio As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

            ' Creamos la ruta completa con el nombre del archivo
            Dim rutaArchivo As String = IO.Path.Combine(rutaEscritorio, nombreArchivo & ".txt")

            ' Escribimos el contenido en el archivo
            IO.File.WriteAllText(rutaArchivo, contenido)

            MsgBox("Archivo creado correctamente en: " & rutaArchivo)
        Catch ex As Exception
            MsgBox("Error al crear el archivo: " & ex.Message)
        End Try
    End Sub

    Private Function Validar_Fechas(fechai As String, fechaf As String) As Boolean
        ' The end must be strictly later: with the same date in both pickers the comparison is
        ' False and the run is refused.
        If Not CDate(fechaf) > CDate(fechai) Then
            MessageBox.Show("La 'Fecha de Inicio', no puede ser menor o igual que la 'Fecha Final'", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        ' The cut-off date picker shows a check box; unchecked means no cut-off date and no cycle,
        ' so generation is refused.
        If Not dtp_fechacorte.Checked Then
            MessageBox.Show("Es necesario que Seleccione 'Fecha Cohorte'", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Return True
    End Function
    Private Sub Iniciar_Proceso()
        ' The wait label is shown and repainted at once because the query below runs on the UI
        ' thread and blocks painting until it returns.
        lab_espera.Visible = True
        lab_espera.Refresh()
        lab_espera.Text = "Cargando información de alumnos ..."
        lab_espera.Refresh()

        ' The previous run's rows and counts go first, so a table that now comes back empty or with
        ' -1, or a run that fails, shows none of them and exports none of them.
        dgv_inscritos.DataSource = Nothing
        dgv_egresados.DataSource = Nothing
        dgv_titulados.DataSource = Nothing
        dgv_bajas.DataSource = Nothing
        lab_inscritos.Text = "0"
        lab_egresados.Text = "0"
        lab_titulados.Text = "0"
        lab_bajas.Text = "0"

        'Consultas
        Dim ds As DataSet = Consultas_Estadisticas_SEP911_BD(dtp_fechai.Value, dtp_fechaf.Value, dtp_fechacorte.Value, _cicloEscolar.Ciclo, _cicloEscolar.Periodo)

        ' ds is non-Nothing only when the query passed its INSCRITOS check, so the INSCRITOS table
        ' and its first row exist here.
        If Not ds Is Nothing Then
            Dim DTInscritos As DataTable = ds.Tables.Item(TABLAS.INSCRITOS)

            ' Runs before the INSCRITOS grid is bound, so with promedios unchecked neither the
            ' grid nor its CSV has the two average columns.
            QuitarColumnasPromedioInscritos(DTInscritos)

            ' Replaces the "ciclo - periodo" text set by the date picker with the procedure's own
            ' ciclo_meses value from the first row of that table.
            labCicloPeriodo.Text = ds.Tables(TABLAS.CICLOS_MESES).Rows(0).Item("ciclo_meses")
            labCicloPeriodo.Refresh()

            'Inscritos
            If Not ds.Tables.Item(TABLAS.INSCRITOS) Is Nothing AndAlso ds.Tables.Item(TABLAS.INSCRITOS).Rows.Count > 0 Then
                'Inscritos
                If ds.Tables.Item(TABLAS.INSCRITOS).Rows(0).Item(0) <> -1 Then
                    ' A first cell of -1 marks a table with no results; the grid then stays
                    ' unbound and its count stays "0" from the reset above.
                    dgv_inscritos.DataSource = ds.Tables.Item(TABLAS.INSCRITOS)
                    dgv_inscritos.Visible = True
                    dgv_inscritos.RowHeadersVisible = False
                    dgv_inscritos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    dgv_inscritos.Refresh()
                    ' The count shown is the grid's row count, taken after binding.
                    lab_inscritos.Text = dgv_inscritos.RowCount
                    lab_inscritos.Refresh()
                End If
            End If

            'Egresados
            If Not ds.Tables.Item(TABLAS.EGRESADOS) Is Nothing AndAlso ds.Tables.Item(TABLAS.EGRESADOS).Rows.Count > 0 Then
                'Egresados
                If ds.Tables.Item(TABLAS.EGRESADOS).Rows(0).Item(0) <> -1 Then
                    dgv_egresados.DataSource = ds.Tables.Item(TABLAS.EGRESADOS)
                    dgv_egresados.Visible = True
                    dgv_egresados.RowHeadersVisible = False
                    dgv_egresados.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    dgv_egresados.Refresh()
                    lab_egresados.Text = dgv_egresados.RowCount
                    lab_egresados.Refresh()
                End If
            End If

            'Titulados
            If Not ds.Tables(TABLAS.TITULADOS) Is Nothing AndAlso ds.Tables(TABLAS.TITULADOS).Rows.Count > 0 Then
                If ds.Tables.Item(TABLAS.TITULADOS).Rows(0).Item(0) <> -1 Then
                    dgv_titulados.DataSource = ds.Tables.Item(TABLAS.TITULADOS)
                    dgv_titulados.Visible = True
                    dgv_titulados.RowHeadersVisible = False
                    dgv_titulados.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    dgv_titulados.Refresh()
                    lab_titulados.Text = dgv_titulados.RowCount
                    lab_titulados.Refresh()
                End If
            End If
            'Bajas
            If Not ds.Tables.Item(TABLAS.BAJAS) Is Nothing AndAlso ds.Tables.Item(TABLAS.BAJAS).Rows.Count > 0 Then
                'Bajas
                If ds.Tables.Item(TABLAS.BAJAS).Rows(0).Item(0) <> -1 Then
                    dgv_bajas.DataSource = ds.Tables.Item(TABLAS.BAJAS)
                    dgv_bajas.Visible = True
                    dgv_bajas.RowHeadersVisible = False
                    dgv_bajas.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    dgv_bajas.Refresh()
                    lab_bajas.Text = dgv_bajas.RowCount
                    lab_bajas.Refresh()
                End If
            End If

            ' The export button is shown when at least one grid received rows, e.g. only bajas
            ' having rows still shows it.
            If dgv_inscritos.RowCount > 0 OrElse dgv_titulados.RowCount > 0 OrElse dgv_egresados.RowCount > 0 OrElse dgv_bajas.RowCount > 0 Then
                b_exportar.Visible = True
                b_exportar.Refresh()
            End If
            lab_espera.Visible = False

        Else
            ' The query has normally shown its own specific message already, so this one follows
            ' it as a second notice.
            lab_espera.Visible = False
            MessageBox.Show("NO se encontraron Datos", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' The table is changed in place; ByRef is not needed for that. Columns.Remove throws if a
    ''' column of that name is absent, so both columns must come back from the procedure whenever
    ''' the box is unchecked.
    ''' </summary>
    Private Sub QuitarColumnasPromedioInscritos(ByRef DTInscritos As DataTable)
        If chbxMuestraPromedios.Checked = True Then
            Return
        End If

        'El datatable es referencia, no es necesario retornarlo:
        DTInscritos.Columns.Remove("promedio general")
        DTInscritos.Columns.Remove("promedio por semestre")
    End Sub

    ''' <summary>
    ''' Runs the Consulta_Estadisticas_911_4 procedure and returns all its result sets, or Nothing
    ''' after showing a message; callers index the tables with TABLAS.
    ''' </summary>
    Private Function Consultas_Estadisticas_SEP911_BD(fechai As String, fechaf As String, fechac As String, ciclo As String, periodo As String) As DataSet
        Dim dato As New DataSet
        'Hacer la consulta en la BD
        Try
            Using sqlConX As New SqlConnection(_connectionString)
                Using sqlComX As New SqlCommand("Consulta_Estadisticas_911_4", sqlConX)
                    sqlComX.CommandType = CommandType.StoredProcedure
                    ' ToShortDateString drops the time of day, so each bound reaches the procedure
                    ' as a whole date at midnight, parsed from the string form.
                    sqlComX.Parameters.Add("@fechai", SqlDbType.SmallDateTime).Value = CDate(fechai).ToShortDateString
                    sqlComX.Parameters.Add("@fechaF", SqlDbType.SmallDateTime).Value = CDate(fechaf).ToShortDateString
                    sqlComX.Parameters.Add("@fecha_corte", SqlDbType.SmallDateTime).Value = CDate(fechac).ToShortDateString
                    sqlComX.Parameters.Add("@ciclo", SqlDbType.Char, 9).Value = ciclo
                    sqlComX.Parameters.Add("@periodo", SqlDbType.Char, 2).Value = periodo

                    Using sqlAdp As New SqlClient.SqlDataAdapter(sqlComX)
                        sqlConX.Open()
                        sqlAdp.Fill(dato)
                    End Using
                End Using
            End Using

            If Not dato Is Nothing Then
                ' VALIDACION DE CICLO ESCOLAR ACTUAL
                If dato.Tables(TABLAS.CICLOS).Rows(0).Item(0) = 0 Then  ' <- si no existe la fecha de corte dentro de un ciclo, entonces, no hay ciclo actual, al poner la fecha cohorte en la tabla
                    MessageBox.Show("No fué encontrado Ciclo Escolar vigente para la Fecha Cohorte", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf dato.Tables(TABLAS.ALUMNOS_PROMEDIO).Rows(0).Item(0) = 0 Then
                    MessageBox.Show("Faltan datos. Es necesario actualizar los Datos Facultad.", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf dato.Tables(TABLAS.SEP911).Rows(0).Item(0) = -2 Then
                    MessageBox.Show("Faltan datos. Es necesario actualizar el campo de 'Clave Sep 911', en la tabla Carreras.", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' --------------
                If dato.Tables.Item(TABLAS.INSCRITOS).Rows.Count = 0 OrElse dato.Tables.Item(TABLAS.INSCRITOS).Rows(0).Item(0) = "-1" Then ' esto significa que hubo un error, porque no hay datos que regresar
                    MessageBox.Show("Ocurrió un error.", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Return dato
                End If
            Else
                MessageBox.Show("Ocurrió un error. NO se encontraron datos", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' Any failure lands here, including a procedure that returns fewer than eight result
            ' sets: with seven, Tables(TABLAS.SEP911) at index 7 throws and the result is Nothing.
            MessageBox.Show("Ocurrió un error. favor de volver a la consulta", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Nothing
    End Function

    Private Sub b_exportar_Click(sender As Object, e As EventArgs) Handles b_exportar.Click
        Try
            'lab_espera
            lab_espera.Text = "Espere, realizando exportación de datos....."
            lab_espera.Visible = True
            lab_espera.Refresh()
            ' Generating is blocked while exporting so the grids cannot be rebound mid-export.
            b_generar.Enabled = False
            b_generar.Refresh()

            'EXPORTAR INSCRITOS
            If dgv_inscritos.RowCount > 0 Then
                ' File name is built from the stored cycle, e.g. Ciclo "C" and Periodo "P" give
                ' "Alumnos inscritos C P".
                GenerarArchivoCSV(dgv_inscritos, $"Alumnos inscritos {_cicloEscolar.Ciclo} {_cicloEscolar.Periodo}")
            End If
            'EXPORTAR EGRESADOS
            If dgv_egresados.RowCount > 0 Then
                GenerarArchivoCSV(dgv_egresados, $"Alumnos egresados {_cicloEscolar.Ciclo} {_cicloEscolar.Periodo}")
            End If
            'EXPORTAR TITULADOS
            If dgv_titulados.RowCount > 0 Then
                GenerarArchivoCSV(dgv_titulados, $"Alumnos titulados {_cicloEscolar.Ciclo} {_cicloEscolar.Periodo}")
            End If
            'EXPORTAR BAJAS
            If dgv_bajas.RowCount > 0 Then
                GenerarArchivoCSV(dgv_bajas, $"Alumnos bajas {_cicloEscolar.Ciclo} {_cicloEscolar.Periodo}")
            End If

            ' Hidden only when every export succeeded; after an exception the button stays visible
            ' so the export can be retried.
            b_exportar.Visible = False
            b_exportar.Refresh()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs after success or failure, so the generate button and wait label are always
        ' restored.
        b_generar.Enabled = True
        b_generar.Refresh()
        lab_espera.Visible = False
        lab_espera.Refresh()
    End Sub
    Private Sub GenerarArchivoCSV(dgv As DataGridView, nombreArchivo As String)
        ' A new helper form instance is made for each file exported.
        Dim formMandarAExcel As New MandarGridAExcel.FormMandarAExcel
        formMandarAExcel.ExportarDatosCSV(dgv, nombreArchivo, False)
    End Sub
    Private Function RegresaAlumnos_TE() As DataTable
        ' Independent of the SEP 911 procedure: reads active students with clave_grado 'L' and
        ' their career data.
        Dim SQLTexto As String = "SELECT a.clave_unica, clave_carrera, clave_plan_estudios, clave_area_especializacion, generacion FROM alumnos AS a LEFT JOIN alumnoscarreras ac ON a.clave_unica = ac.clave_unica WHERE activo = 1 AND clave_grado = 'L'"
        Dim DT As New DataTable

        Try
            Using SQLConx As New SqlConnection(_connectionString)
                Using SQLComx As New SqlCommand(SQLTexto, SQLConx)
                    SQLComx.CommandType = CommandType.Text

                    Using SQLADP As New SqlClient.SqlDataAdapter(SQLComx)
                        SQLConx.Open()
                        SQLADP.Fill(DT)
                    End Using
                End Using
            End Using

            ' Nothing is returned both for an empty result and for an error, each after its own
            ' message.
            If DT.Rows.Count > 0 Then
                Return DT
            Else
                MessageBox.Show("Ocurrió un error. NO se encontraron datos", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show("Ocurrió un error. Favor de volver a la consulta", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Undoes the hover colors set in b_generar_MouseMove.
    ''' </summary>
    Private Sub b_generar_MouseLeave(sender As Object, e As EventArgs) Handles b_generar.MouseLeave
        CType(sender, Button).BackColor = Color.White
        CType(sender, Button).ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Refreshes the cycle as soon as the calendar closes; the lookup result is not checked, so a
    ''' failed lookup shows " - ".
    ''' </summary>
    Private Sub dtp_fechacorte_CloseUp(sender As Object, e As EventArgs) Handles dtp_fechacorte.CloseUp
        If CType(sender, DateTimePicker).Checked = True Then
            ObtenerCicloEscolarActual(CType(sender, DateTimePicker).Value)

            labCicloPeriodo.Text = _cicloEscolar.Ciclo & " - " & _cicloEscolar.Periodo
            labCicloPeriodo.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' ValueChanged also fires when the check box is toggled; under Mono only MouseUp does. Unchecking
    ''' it clears the cycle label.
    ''' </summary>
    Private Sub dtp_fechacorte_ValueChanged(sender As Object, e As EventArgs) Handles dtp_fechacorte.ValueChanged, dtp_fechacorte.MouseUp
        If CType(sender, DateTimePicker).Checked = True Then
            ObtenerCicloEscolarActual(CType(sender, DateTimePicker).Value)

            labCicloPeriodo.Text = _cicloEscolar.Ciclo & " - " & _cicloEscolar.Periodo
        Else
            labCicloPeriodo.Text = ""
        End If
        labCicloPeriodo.Refresh()
    End Sub

    ''' <summary>
    ''' Hover highlight: inverts the button colors while the pointer is over it.
    ''' </summary>
    Private Sub b_generar_MouseMove(sender As Object, e As MouseEventArgs) Handles b_generar.MouseMove
        CType(sender, Button).BackColor = Color.Blue
        CType(sender, Button).ForeColor = Color.White
    End Sub
End Class
