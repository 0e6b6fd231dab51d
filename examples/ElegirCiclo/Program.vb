' Opens the FSeleccionaCiclo dialog as a calling program does and prints what ElegirCiclo returned.
Module Program
    Sub Main()
        Dim cadena As String = Configuration.ConfigurationManager.ConnectionStrings("SIAE").ConnectionString
        Dim ciclo As String = "", periodo As String = ""
        Dim elegido As Boolean = New Estadisticas_SEP911.FSeleccionaCiclo(cadena).ElegirCiclo(ciclo, periodo)
        Console.WriteLine($"ElegirCiclo: {elegido}, ciclo: {ciclo}, periodo: {periodo}")
    End Sub
End Module
