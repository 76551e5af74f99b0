' Console start of the DALTALIX stand-in (see UnidadDaltalix.vb).
' Usage: DaltalixStandIn.exe [--meter RAW]
' Console lines: "ADDR VALUE" sets a register (hex address), "ADDR" prints it, "cierre N 0|1" sets
' input closure N, "estado" prints the monitor reply.
Module Programa
    Sub Main(ByVal args() As String)
        Dim unidad As New UnidadDaltalix
        Dim i As Integer = Array.IndexOf(args, "--meter")
        If i >= 0 AndAlso i + 1 < args.Length Then unidad.FijaVumetros(CInt(args(i + 1)))
        unidad.Inicia()
        Console.WriteLine("DALTALIX stand-in on 127.0.0.1:" & UnidadDaltalix.PUERTO)
        Dim linea As String = Console.ReadLine()
        Do While linea IsNot Nothing
            Dim partes() As String = linea.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Try
                If partes.Length = 3 AndAlso partes(0) = "cierre" Then
                    unidad.CierreActivo(CInt(partes(1))) = partes(2) = "1"
                ElseIf partes.Length = 2 Then
                    unidad.Registro(Convert.ToInt32(partes(0), 16)) = CInt(partes(1))
                ElseIf partes.Length = 1 AndAlso partes(0) = "estado" Then
                    Console.WriteLine(unidad.Responde("m@"))
                ElseIf partes.Length = 1 Then
                    Console.WriteLine(partes(0) & " = " & unidad.Registro(Convert.ToInt32(partes(0), 16)))
                End If
            Catch ex As FormatException
                Console.WriteLine("?")
            End Try
            linea = Console.ReadLine()
        Loop
        ' With no console (started in the background), it serves until it is stopped.
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
