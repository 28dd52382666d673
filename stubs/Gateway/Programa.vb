' Stands in for the points gateway server: the console entry point. `Gateway.exe PORT [ConId ...]`
' listens on 127.0.0.1:PORT; the concentrator ids after the port are taken as unreachable.

Public Module Programa

    Public Sub Main(ByVal Args() As String)
        Dim Inalcanzables As New List(Of Short)
        For i As Integer = 1 To Args.Length - 1
            Inalcanzables.Add(CShort(Args(i)))
        Next
        Dim Srv As New Servidor(CInt(Args(0)), Inalcanzables.ToArray)
        Srv.Iniciar()
        Console.WriteLine("Gateway escuchando en 127.0.0.1:" & Srv.Puerto)
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
