' The host's part: what a point-of-sale program does with the component. It takes the database
' connection string and the gateway's "host:port", credits points on a typed card, prints the
' voucher's text and then opens the terminal window.
Module Ejemplo

    <STAThread>
    Sub Main(ByVal Args() As String)
        Dim oTAPunto As New TAPunto
        oTAPunto.StringConexion = Args(0)
        oTAPunto.DireccionIP = Args(1)
        oTAPunto.Empresa = "EMP1"
        oTAPunto.Deposito = "1"
        oTAPunto.Caja = "1"
        oTAPunto.Imprime = True
        oTAPunto.TipoImpDestino = TAPunto.TIPO_IMP_DESTINO.Texto
        oTAPunto.Comercio = "COMERCIO DE EJEMPLO"
        oTAPunto.HabConfig = True

        If Not oTAPunto.IniciarComponente() Then
            Console.WriteLine(oTAPunto.CodRespuesta & " " & oTAPunto.Respuesta)
            Exit Sub
        End If

        oTAPunto.Operacion = TAPunto.TIPO_OPERACION.AcreditarPunto
        oTAPunto.NroTarjeta = "6042001234567890"
        oTAPunto.Vencimiento = "1230"
        oTAPunto.Monto = 150D
        oTAPunto.ProcesarTarjeta()
        Console.WriteLine(oTAPunto.CodRespuesta & " " & oTAPunto.Respuesta & " - Puntos: " & oTAPunto.Puntos)
        If oTAPunto.ImprimirTransaccion() Then Console.WriteLine(oTAPunto.TextoImpresion)

        oTAPunto.RealizarConsulta()
        oTAPunto.Liberar()
    End Sub

End Module
