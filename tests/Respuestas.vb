Imports System.Reflection

''' <summary>
''' Answers the program's message boxes while a test's action runs, as a user would: a Windows
''' Forms timer notes the caption and text of each message box that opens, answers the Yes/No
''' warning Yes (or RespuestaAdvertencia) and the others OK, and between message boxes takes the test's next step.
''' </summary>
Friend Class Respuestas
    Implements IDisposable

    Public ReadOnly Mensajes As New List(Of String)
    Public ReadOnly Pasos As New Queue(Of Action)
    Public Property RespuestaAdvertencia As DialogResult = DialogResult.Yes
    Private ReadOnly respondidas As New HashSet(Of Form)
    Private WithEvents reloj As New Timer With {.Interval = 100, .Enabled = True}

    Private Sub reloj_Tick(sender As Object, e As EventArgs) Handles reloj.Tick
        Dim cajas = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToList()
        Dim caja = cajas.FirstOrDefault(Function(f) Not respondidas.Contains(f))
        If caja IsNot Nothing Then
            respondidas.Add(caja)
            Mensajes.Add(caja.Text & ": " & CStr(caja.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(caja)))
            caja.DialogResult = If(caja.Text = "ADVERTENCIA", RespuestaAdvertencia, DialogResult.OK)
        ElseIf cajas.Count = 0 AndAlso Pasos.Count > 0 Then
            ' Posted, so that a step that opens a message box leaves the timer free to answer it.
            Dim paso = Pasos.Dequeue()
            Threading.SynchronizationContext.Current.Post(Sub(estado) paso(), Nothing)
        End If
    End Sub

    ''' <summary>A user's click at x, y on the control, through its own mouse handling.</summary>
    Public Shared Sub Clic(control As Control, x As Integer, y As Integer)
        Dim argumentos As Object() = {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)}
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, argumentos)
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, argumentos)
    End Sub

    ''' <summary>
    ''' The school cycle of a date in the stand-in's data: periodo 01 runs from August to January
    ''' and 02 from February to July.
    ''' </summary>
    Public Shared Function CicloDe(fecha As Date) As String()
        Dim inicio As Integer = If(fecha.Month >= 8, fecha.Year, fecha.Year - 1)
        Return {$"{inicio}-{inicio + 1}", If(fecha.Month >= 8 OrElse fecha.Month = 1, "01", "02")}
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Dispose()
    End Sub
End Class
