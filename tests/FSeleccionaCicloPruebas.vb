Imports System.Configuration
Imports Estadisticas_SEP911

Public Class FSeleccionaCicloPruebas
    ''' <summary>
    ''' Connection string named "SIAE" from the test's config file, so these tests need that
    ''' database to be reachable.
    ''' </summary>
    Private ReadOnly cadena As String = ConfigurationManager.ConnectionStrings("SIAE").ConnectionString

    <Fact>
    Public Sub ElegirCiclo_DevuelveElCicloAnteriorElegido()
        ' Each holds a {cycle, periodo} pair, and six months back always falls in the previous
        ' periodo; for example, a March date gives periodo 02 of the cycle begun the year before,
        ' and its anterior is periodo 01 of that cycle.
        Dim actual = Respuestas.CicloDe(Date.Today), anterior = Respuestas.CicloDe(Date.Today.AddMonths(-6))
        Dim ciclo As String = Nothing, periodo As String = Nothing, vistos As New List(Of String)
        Using d As New FSeleccionaCiclo(cadena), r As New Respuestas
            ' This step records the list items, selects the second one (the previous cycle),
            ' records both labels, and then continues.
            r.Pasos.Enqueue(Sub()
                                vistos.AddRange(d.cbSeleccionaCiclo.Items.Cast(Of String))
                                d.cbSeleccionaCiclo.SelectedIndex = 1
                                vistos.Add(d.labEstado.Text)
                                vistos.Add(d.labDetalleCiclo.Text)
                                d.bContinuar.PerformClick()
                            End Sub)
            ' ElegirCiclo blocks in its dialog until the queued step clicks Continuar, and returns
            ' the choice through ByRef.
            Assert.True(d.ElegirCiclo(ciclo, periodo))
        End Using
        Assert.Equal({$"{actual(0)}  {actual(1)}", $"{anterior(0)}  {anterior(1)}", "( anterior )",
                      If(anterior(1) = "01", "Agosto - Enero", "Febrero - Julio")}, vistos)
        Assert.Equal(anterior, {ciclo, periodo})
    End Sub

    <Fact>
    Public Sub ElegirCiclo_AvisaSinEleccionYDevuelveFalseAlCancelarOFallar()
        Dim ciclo As String = "sin", periodo As String = "ca"
        Using d As New FSeleccionaCiclo(cadena), r As New Respuestas
            ' Continuar with nothing selected raises the warning; Cancelar runs only after that
            ' box closes.
            r.Pasos.Enqueue(Sub() d.bContinuar.PerformClick())
            r.Pasos.Enqueue(Sub() d.bCancelar.PerformClick())
            Assert.False(d.ElegirCiclo(ciclo, periodo))
            Assert.Equal({"AVISO: Selecione un ciclo válido"}, r.Mensajes)
        End Using
        ' This connection is expected to fail, so ElegirCiclo reports the search error.
        Using d As New FSeleccionaCiclo("Data Source=127.0.0.1,1;User ID=siae;Password=siae;Connect Timeout=5"), r As New Respuestas
            Assert.False(d.ElegirCiclo(ciclo, periodo))
            Assert.Equal({"ERROR: Ocurrió un error al buscar el ciclo escolar"}, r.Mensajes)
        End Using
        ' Neither cancelling nor failing changes the ByRef arguments.
        Assert.Equal({"sin", "ca"}, {ciclo, periodo})
    End Sub
End Class
