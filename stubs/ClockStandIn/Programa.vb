' Stand-in for a time clock (REP), a device that is not rebuilt: starts the stand-in clock.
' Usage: ClockStandIn.exe [port] [seed file]; the port is 3000 by default.
Module Programa

    Sub Main(args() As String)
        Dim porta As Integer = 3000
        Dim relogio As New Relogio()

        For Each argumento As String In args
            Dim numero As Integer
            If Integer.TryParse(argumento, numero) Then
                porta = numero
            Else
                relogio.Carregar(argumento)
            End If
        Next

        relogio.Iniciar(porta)
        Console.WriteLine("Relógio (stand-in) ouvindo em 127.0.0.1:{0}", relogio.Porta)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
