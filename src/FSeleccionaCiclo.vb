' Lets the user pick either the current or the immediately previous school cycle of the Superior
' level, and returns the chosen cycle and period to the caller. ElegirCiclo shows the form
' modally. The form's Load handler asks the cycles facade for both cycles as of today and fills
' the combo box with the current cycle at index 0 and the previous one at index 1. Picking an item
' shows that cycle's month detail and a current/previous tag, and Continuar records that a choice
' was made before closing. After the dialog closes, ElegirCiclo maps the selected index back to
' the stored cycle objects to fill its ByRef arguments.
Imports CalcularAlumnosDatosFacultad.Escuela
Imports Calcular_Ciclo_Periodo


Public Class FSeleccionaCiclo
    ''' <summary>
    ''' Starts False and is set only by the Continuar and Cancelar clicks. Closing the window
    ''' without either button, or the Load failure path, therefore makes ElegirCiclo return False.
    ''' </summary>
    Private seleccciono As Boolean = False

    ''' <summary>
    ''' Both hold empty CicloEscolar objects until Load replaces them with the facade's result.
    ''' Combo index 0 maps to the current cycle and index 1 to the previous one, both here and in
    ''' ElegirCiclo.
    ''' </summary>
    Private Property cicloEscolarActual As New CicloEscolar
    Private Property cicloEscolarAnterior As New CicloEscolar

    Private ReadOnly Property _ciclosEscolaresFacade As CiclosEscolaresFacade


    ''' <summary>
    ''' The connection string is only handed to the facade, and no query runs until the form loads.
    ''' </summary>
    Sub New(ByVal connectionString As String)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _ciclosEscolaresFacade = New CiclosEscolaresFacade(connectionString)
    End Sub

    ''' <summary>
    ''' Swallows any exception from the query and returns False instead, so Load can report the
    ''' error and close the form.
    ''' </summary>
    Private Function ObtenerCicloEscolarActual() As Boolean
        Try
            ' Obtiene el ciclo actual y el anterior del nivel educativo
            Dim resultadoConsulta = _ciclosEscolaresFacade.GetCicloEscolarActualYAnterior(NivelEducativo.Superior, Date.Today, False)


            ' Se va a insertar los datos del ciclo actual y el inmediato anterior
            cicloEscolarActual = resultadoConsulta.CicloEscolarActual
            cicloEscolarAnterior = resultadoConsulta.CicloEscolarAnterior
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub FSeleccionaCiclo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If ObtenerCicloEscolarActual() Then
            ' Se producen inserciones a la interface gráfica
            cbSeleccionaCiclo.Items.Clear()
            cbSeleccionaCiclo.Text = "[seleccionar]"
            ' Each insert goes to position 0, so the previous cycle added first is pushed to index
            ' 1 and the current cycle ends at index 0. The "[seleccionar]" text is only what the
            ' box displays, not a list item.
            cbSeleccionaCiclo.Items.Insert(0, cicloEscolarAnterior.Ciclo & "  " & cicloEscolarAnterior.Periodo)
            cbSeleccionaCiclo.Items.Insert(0, cicloEscolarActual.Ciclo & "  " & cicloEscolarActual.Periodo)
        Else
            MessageBox.Show("Ocurrió un error al buscar el ciclo escolar", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Closing during Load ends the ShowDialog call in ElegirCiclo with seleccciono still
            ' False, so the caller gets False.
            Me.Close()
        End If
    End Sub


#Region "Eventos del ComboBox"
    ' Se cambia el color de fondo 
    Private Sub cbSeleccionaCiclo_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles cbSeleccionaCiclo.DropDown
        cbSeleccionaCiclo.ForeColor = Color.Blue
        cbSeleccionaCiclo.Refresh()
        cbSeleccionaCiclo.BackColor = Color.OldLace
        cbSeleccionaCiclo.Refresh()
    End Sub
    Private Sub cbSeleccionaCiclo_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles cbSeleccionaCiclo.DropDownClosed
        Me.Label1.Focus()
    End Sub
    Private Sub cbSeleccionaCiclo_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles cbSeleccionaCiclo.Leave
        cbSeleccionaCiclo.BackColor = Color.White
        cbSeleccionaCiclo.Refresh()
    End Sub
    Private Sub cbSeleccionaCiclo_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cbSeleccionaCiclo.MouseDown
        cbSeleccionaCiclo.ForeColor = Color.Blue
        cbSeleccionaCiclo.Refresh()
        cbSeleccionaCiclo.BackColor = Color.OldLace
        cbSeleccionaCiclo.Refresh()
    End Sub
    Private Sub cbSeleccionaCiclo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbSeleccionaCiclo.SelectedIndexChanged
        ' Se va a mostrar la distribución del ciclo escolar seleccinando
        If CType(sender, ComboBox).SelectedItem <> "" AndAlso CType(sender, ComboBox).SelectedItem <> "[seleccionar]" AndAlso CType(sender, ComboBox).SelectedIndex <> -1 Then
            ' The guard leaves out the -1 index, so only index 0 or 1, one of the two cycles added
            ' in Load, reaches the detail lookup.
            labDetalleCiclo.Text = RegresaDetalleMesesCiclo(CType(sender, ComboBox).SelectedIndex())
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Besides returning the month detail, this sets the status label. Index 0 shows "( actual )"
    ''' in blue with the current cycle's detail; any other index, in practice 1, shows "( anterior
    ''' )" in red with the previous cycle's detail.
    ''' </summary>
    Private Overloads Function RegresaDetalleMesesCiclo(ByVal indice As Int16) As String
        Dim detalleMeses As String

        If indice = 0 Then ' Se seleccico el ciclo actual 
            labEstado.Text = "( actual )"
            labEstado.Visible = True
            labEstado.ForeColor = Color.Blue
            labEstado.Refresh()

            detalleMeses = cicloEscolarActual.DetalleMeses
        Else
            labEstado.Text = "( anterior )"
            labEstado.Visible = True
            labEstado.ForeColor = Color.Red
            labEstado.Refresh()

            detalleMeses = cicloEscolarAnterior.DetalleMeses

        End If

        Return detalleMeses
    End Function

    ' Eventos del boton Continuar
    Private Sub bContinuar_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles bContinuar.MouseLeave, bCancelar.MouseLeave
        CType(sender, Button).BackColor = Color.White
        CType(sender, Button).ForeColor = Color.Blue
    End Sub
    Private Sub bContinuar_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles bContinuar.MouseMove, bCancelar.MouseMove
        ' Hovering inverts the button colours, and the MouseLeave handlers restore them.
        CType(sender, Button).BackColor = Color.Blue
        CType(sender, Button).ForeColor = Color.White
    End Sub

    ' Eventos del boton Cancelar
    Private Sub bCancelar_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles bCancelar.MouseLeave
        CType(sender, Button).BackColor = Color.White
        CType(sender, Button).ForeColor = Color.Red
    End Sub
    Private Sub bCancelar_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles bCancelar.MouseMove
        CType(sender, Button).BackColor = Color.Red
        CType(sender, Button).ForeColor = Color.White
    End Sub
    Private Sub bContinuar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bContinuar.Click
        ' Se verifica que se halla seleccionado una opción
        If cbSeleccionaCiclo.SelectedIndex = -1 Then
            ' SelectedIndex stays -1 until one of the two items is picked, so pressing Continuar
            ' without a choice keeps the dialog open.
            MessageBox.Show("Selecione un ciclo válido", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbSeleccionaCiclo.Focus()
            seleccciono = False
        Else
            ' Se seleccciono un ciclo escolar
            seleccciono = True
            Me.Close()
        End If
    End Sub
    Private Sub bCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bCancelar.Click
        seleccciono = False
        Me.Close()
    End Sub

    Public Function ElegirCiclo(ByRef ciclo As String, ByRef periodo As String) As Boolean
        ' Blocks until the form closes through Continuar, Cancelar or a Load failure. A form shown
        ' with ShowDialog is not disposed on close, so the combo box and cycle fields are still
        ' readable afterwards.
        Me.ShowDialog()

        ' Verificar que se hallan seleccionado un ciclo escolar
        If seleccciono Then
            If cbSeleccionaCiclo.SelectedIndex = 0 Then ' Ciclo escolar actual
                ciclo = cicloEscolarActual.Ciclo
                periodo = cicloEscolarActual.Periodo
                Return True
            ElseIf cbSeleccionaCiclo.SelectedIndex = 1 Then ' Ciclo escolar Inmediato Anterior
                ciclo = cicloEscolarAnterior.Ciclo
                periodo = cicloEscolarAnterior.Periodo
                Return True
            Else
                ' Reached only if the index is neither 0 nor 1, which the two-item list and the -1
                ' check in Continuar rule out after a real selection.
                Return False
            End If

        Else
            Return False
        End If
    End Function

End Class
