Public Class ComponenteTests

    <Fact>
    Public Sub Acreditacion_con_numero_tecleado_aprueba_y_su_voucher_muestra_numero_enmascarado()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        t.Operacion = TAPunto.TIPO_OPERACION.AcreditarPunto
        t.NroTarjeta = TARJETA
        t.Vencimiento = "1230"
        t.Monto = 150D
        Assert.True(t.ProcesarTarjeta(), t.Respuesta)
        Assert.Equal(15D, t.Puntos)
        Assert.True(t.ImprimirTransaccion(), t.Respuesta)
        Assert.Contains("604200******7890", t.TextoImpresion)
        Assert.Contains("150.00", t.TextoImpresion)
        Assert.Contains("Puntos: 15.00", t.TextoImpresion)
        oSrv.Detener()
    End Sub

End Class
