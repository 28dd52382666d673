' The host's part: what a point-of-sale program does with the component. It takes the database
' connection string, the gateway's "host:port", the store, its branch and the register, opens the
' terminal window as a component (one operation, whose result comes back to the host) and, once
' the window is closed, prints that result.
Module Ejemplo

    <STAThread>
    Sub Main(ByVal Args() As String)
        Dim oTAPunto As New TAPunto
        oTAPunto.StringConexion = Args(0)
        oTAPunto.DireccionIP = Args(1)
        oTAPunto.Empresa = Args(2)
        oTAPunto.Deposito = Args(3)
        oTAPunto.Caja = Args(4)
        oTAPunto.HabConfig = True
        oTAPunto.Componente = True

        oTAPunto.RealizarConsulta()

        Console.WriteLine("Aprobado: " & oTAPunto.Aprobado)
        Console.WriteLine("Respuesta: " & oTAPunto.CodRespuesta & " " & oTAPunto.Respuesta)
        Console.WriteLine("TransPunto: " & oTAPunto.TransPunto & " - Puntos: " & oTAPunto.Puntos)
        oTAPunto.Liberar()
    End Sub

End Module
