Namespace Global.MandarGridAExcel
    Public Class FormMandarAExcel
        ''' <summary>
        ''' Writes the grid's visible columns, a header row and then each data row, as
        ''' nombreArchivo.csv in the user's Desktop folder, in UTF-8 with a byte order mark so that a
        ''' spreadsheet keeps the accents. An existing file of the same name is overwritten. The only
        ''' caller passes False for abrirArchivo, and the file is not opened.
        ''' </summary>
        Public Sub ExportarDatosCSV(dgv As DataGridView, nombreArchivo As String, abrirArchivo As Boolean)
            Dim columnas = dgv.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim csv As New Text.StringBuilder

            csv.Append(String.Join(",", columnas.Select(Function(c) CampoCSV(c.HeaderText)))).Append(vbCrLf)
            For Each fila As DataGridViewRow In dgv.Rows
                If Not fila.IsNewRow Then
                    csv.Append(String.Join(",", columnas.Select(Function(c) CampoCSV(fila.Cells(c.Index).FormattedValue)))).Append(vbCrLf)
                End If
            Next

            Dim rutaArchivo As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), nombreArchivo & ".csv")
            IO.File.WriteAllText(rutaArchivo, csv.ToString(), New Text.UTF8Encoding(True))
        End Sub

        ''' <summary>
        ''' A value holding a comma, a quote or a line break goes in quotes, its quotes doubled.
        ''' </summary>
        Private Shared Function CampoCSV(valor As Object) As String
            Dim texto As String = If(valor Is Nothing, "", valor.ToString())
            If texto.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                Return """" & texto.Replace("""", """""") & """"
            End If
            Return texto
        End Function
    End Class
End Namespace
