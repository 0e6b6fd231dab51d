Imports System.Configuration
Imports Estadisticas_SEP911

Public Class Estadisticas911Pruebas
    Private ReadOnly cadena As String = ConfigurationManager.ConnectionStrings("SIAE").ConnectionString
    Private ReadOnly actual As String() = Respuestas.CicloDe(Date.Today)
    ''' <summary>
    ''' CreateDirectory makes the Desktop folder if it is absent and returns it as it is if present,
    ''' since the exports write their files there and File.WriteAllText creates no folders.
    ''' </summary>
    Private ReadOnly escritorio As String = IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop)).FullName

    Private Function Abrir() As Estadisticas911
        Dim f As New Estadisticas911(cadena, ConfigurationManager.AppSettings("facultad"))
        ' Show raises the form's Load event, which the constructor alone does not.
        f.Show()
        Return f
    End Function

    ''' <summary>Checks the cut-off date, sets the range and clicks Generar, as a user does.</summary>
    Private Sub Generar(f As Estadisticas911, fechai As Date, fechaf As Date)
        ' The check box is clicked only while unchecked, because a second click unchecks it and
        ' clears the cycle label, as FechaDeCorte_MuestraElCicloActualYAlDesmarcarLoBorra shows.
        If Not f.dtp_fechacorte.Checked Then Respuestas.Clic(f.dtp_fechacorte, 8, 10)
        f.dtp_fechai.Value = fechai
        f.dtp_fechaf.Value = fechaf
        f.b_generar.PerformClick()
    End Sub

    <Fact>
    Public Sub Inicio_AbreEstadisticas911ConLaConfiguracion()
        Dim ciclo As String = Nothing
        ' Inicio.Main blocks in Application.Run until the form closes, so the check is queued in
        ' r.Pasos to run inside that message loop, and it closes the form so that Main returns.
        Using r As New Respuestas
            r.Pasos.Enqueue(Sub()
                                Dim f = Application.OpenForms.OfType(Of Estadisticas911)().Single()
                                Respuestas.Clic(f.dtp_fechacorte, 8, 10)
                                ciclo = f.labCicloPeriodo.Text
                                f.Close()
                            End Sub)
            Inicio.Main()
            ' No message was recorded while the form opened and the cut-off date was checked.
            Assert.Empty(r.Mensajes)
        End Using
        Assert.Equal($"{actual(0)} - {actual(1)}", ciclo)
    End Sub

    <Fact>
    Public Sub FechaDeCorte_MuestraElCicloActualYAlDesmarcarLoBorra()
        Using f = Abrir()
            Respuestas.Clic(f.dtp_fechacorte, 8, 10)
            Assert.Equal($"{actual(0)} - {actual(1)}", f.labCicloPeriodo.Text)
            f.dtp_fechacorte.Value = #2025-03-01#
            ' In the test data, 2025-03-01 falls in cycle 2024-2025, period 02, so changing the
            ' date updates the label without another click.
            Assert.Equal("2024-2025 - 02", f.labCicloPeriodo.Text)
            Respuestas.Clic(f.dtp_fechacorte, 8, 10)
            Assert.Equal("", f.labCicloPeriodo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Generar_LlenaLasCuatroTablasYLosPromediosSoloSiSePiden()
        Using f = Abrir(), r As New Respuestas
            Generar(f, #2024-01-01#, #2025-12-31#)

            ' A successful run records exactly one message, while failing runs record several (see
            ' the next test).
            Assert.Equal(1, r.Mensajes.Count)
            Assert.StartsWith($"{actual(0)} - {actual(1)}  ", f.labCicloPeriodo.Text)
            ' With the range 2024-01-01 to 2025-12-31 and today as cut-off, the data give 4
            ' enrolled students, 2 graduates, 1 titled student and 1 drop-out.
            Assert.Equal({"4", "2", "1", "1"}, {f.lab_inscritos.Text, f.lab_egresados.Text, f.lab_titulados.Text, f.lab_bajas.Text})
            Assert.Equal({1005, 1006}, f.dgv_egresados.Rows.Cast(Of DataGridViewRow).Select(Function(x) CInt(x.Cells(0).Value)))
            ' The two average columns are left out unless chbxMuestraPromedios is checked.
            Assert.False(f.dgv_inscritos.Columns.Contains("promedio general") OrElse f.dgv_inscritos.Columns.Contains("promedio por semestre"))
            Assert.True(f.b_exportar.Visible)

            f.chbxMuestraPromedios.Checked = True
            Generar(f, #2026-01-01#, #2026-12-31#)
            Assert.True(f.dgv_inscritos.Columns.Contains("promedio general") AndAlso f.dgv_inscritos.Columns.Contains("promedio por semestre"))
            Assert.Equal({1007}, f.dgv_egresados.Rows.Cast(Of DataGridViewRow).Select(Function(x) CInt(x.Cells(0).Value)))

            ' No one graduated in 2027: none of the previous run's graduates stay.
            Generar(f, #2027-01-01#, #2027-12-31#)
            Assert.Equal(0, f.dgv_egresados.RowCount)
            Assert.Equal("0", f.lab_egresados.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Generar_AvisaYNoConsultaConFechasOCorteInvalidos()
        Using f = Abrir(), r As New Respuestas
            ' Clicking Generar with the defaults and answering No to the warning stops there,
            ' recording only one ADVERTENCIA.
            r.RespuestaAdvertencia = DialogResult.No
            f.b_generar.PerformClick()
            r.RespuestaAdvertencia = DialogResult.Yes
            ' With Yes and the cut-off still unchecked, the run adds ADVERTENCIA and the Fecha
            ' Cohorte notice. Equal start and end dates then add ADVERTENCIA and the date notice.
            ' A 2015 cut-off, which no cycle covers, adds ADVERTENCIA and three errors: nine
            ' messages in all.
            f.dtp_fechaf.Value = #2030-01-01#
            f.b_generar.PerformClick()
            Generar(f, #2025-01-01#, #2025-01-01#)
            f.dtp_fechacorte.Value = #2015-01-01#
            Generar(f, #2024-01-01#, #2025-12-31#)

            ' Warning texts vary, so each one that starts with ADVERTENCIA is reduced to that word
            ' before the comparison.
            Assert.Equal({"ADVERTENCIA", "ADVERTENCIA", "AVISO: Es necesario que Seleccione 'Fecha Cohorte'",
                          "ADVERTENCIA", "AVISO: La 'Fecha de Inicio', no puede ser menor o igual que la 'Fecha Final'",
                          "ADVERTENCIA", "ERROR: No fué encontrado Ciclo Escolar vigente para la Fecha Cohorte", "ERROR: Ocurrió un error.",
                          "ERROR: NO se encontraron Datos"},
                         r.Mensajes.Select(Function(m) If(m.StartsWith("ADVERTENCIA"), "ADVERTENCIA", m)))
            Assert.False(f.dgv_inscritos.Visible OrElse f.b_exportar.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Exportar_EscribeUnCsvPorTablaEnElEscritorio()
        ' Each table is exported as "Alumnos <table> <ciclo> <periodo>.csv", with the current
        ' cycle's ciclo and periodo.
        Dim archivos = {"inscritos", "egresados", "titulados", "bajas"}.Select(Function(t) IO.Path.Combine(escritorio, $"Alumnos {t} {actual(0)} {actual(1)}.csv")).ToList()
        Using f = Abrir(), r As New Respuestas
            Generar(f, #2024-01-01#, #2025-12-31#)
            f.b_exportar.PerformClick()

            Assert.False(f.b_exportar.Visible)
            Assert.All(archivos, Sub(a) Assert.True(IO.File.Exists(a), a))
            Dim lineas = IO.File.ReadAllLines(archivos(0))
            Assert.Equal("clave_unica,nombre,sexo,carrera,clave_sep911,semestre", lineas(0))
            ' The export has a header line and the 4 enrolled students shown in lab_inscritos.
            Assert.Equal(5, lineas.Length)
            Assert.StartsWith("1001,Ana López Martínez,F,Ingeniería Industrial,51031,", lineas(1))
        End Using
        ' The files are deleted after the form is disposed, so later runs start without them.
        archivos.ForEach(Sub(a) IO.File.Delete(a))
    End Sub

    <Fact>
    Public Sub ExportarDatosCSV_EntrecomillaLoQueLoPideYOmiteLasColumnasOcultas()
        Dim tabla As New DataTable
        tabla.Columns.Add("nombre")
        tabla.Columns.Add("nota")
        tabla.Columns.Add("oculta")
        tabla.Rows.Add("Núñez, Carla", "dijo ""sí""", "x")
        tabla.Rows.Add("Ana", "línea" & vbLf & "dos", "y")
        Dim archivo As String = IO.Path.Combine(escritorio, "prueba csv 911.csv")
        Using f As New Form, dgv As New DataGridView With {.DataSource = tabla}
            f.Controls.Add(dgv)
            f.Show()
            ' The grid generates its columns from the DataSource once it is on a shown form, so
            ' the column can be hidden only after Show.
            dgv.Columns("oculta").Visible = False
            Dim exportador As New MandarGridAExcel.FormMandarAExcel
            exportador.ExportarDatosCSV(dgv, "prueba csv 911", False)
        End Using
        ' "Núñez, Carla" holds a comma and is quoted; the quotes in dijo "sí" are doubled inside
        ' quotes; the line break in the second row is quoted; the hidden column is absent; each
        ' row ends in CRLF.
        Assert.Equal("nombre,nota" & vbCrLf & """Núñez, Carla"",""dijo """"sí"""""""  & vbCrLf & "Ana,""línea" & vbLf & "dos""" & vbCrLf,
                     IO.File.ReadAllText(archivo, Text.Encoding.UTF8))
        IO.File.Delete(archivo)
    End Sub

    <Fact>
    Public Sub CrearTxtEnEscritorio_EscribeElArchivoYMuestraLosErrores()
        Dim archivo As String = IO.Path.Combine(escritorio, "prueba 911.txt")
        Using f = Abrir(), r As New Respuestas
            f.CrearTxtEnEscritorio("prueba 911", "Año, ciclo")
            ' A path under a folder that does not exist makes the write fail, which gives the
            ' second, error message.
            f.CrearTxtEnEscritorio(IO.Path.Combine("no existe", "prueba 911"), "x")

            Assert.Equal("Año, ciclo", IO.File.ReadAllText(archivo))
            Assert.Equal(2, r.Mensajes.Count)
            ' EndsWith is used because the message may carry text before the path.
            Assert.EndsWith("Archivo creado correctamente en: " & archivo, r.Mensajes(0))
            Assert.Contains("Error al crear el archivo: ", r.Mensajes(1))
        End Using
        IO.File.Delete(archivo)
    End Sub
End Class
