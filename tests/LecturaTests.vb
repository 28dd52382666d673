Public Class LecturaTests

    <Fact>
    Public Sub LeerTarjeta_con_banda_tecleada_devuelve_tarjeta_y_su_id()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        Dim bLeida As Boolean
        Dim g As New Guion
        g.Luego("frmLeeTarjeta", Sub(f) Teclear(f, BANDA)).Correr(Sub() bLeida = t.LeerTarjeta())
        Assert.True(bLeida, t.Respuesta)
        Assert.Equal("TARJETA PUNTO", t.Tarjeta)
        Assert.Equal(1S, t.IdTarjeta)
        oSrv.Detener()
    End Sub

End Class
