''' <summary>
''' Checks lot closing through ProcesarCierre in three cases: with the status window showing, with a
''' closing that fails, and with a concentrator that cannot be reached. The two windowed tests turn
''' NoMostrarMensaje off and run ProcesarCierre inside a Guion, whose Luego actions act on the named
''' forms when they appear. The unreachable case keeps messages off, so no form is involved. Each
''' test then reads the transaccion and cierre tables through Sql to see what the closing left
''' behind.
''' </summary>
Public Class CierreTests

    <Fact>
    Public Sub Cierre_con_frmEstadoCierre_muestra_totales_y_cierra_el_lote()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 150D), t.Respuesta)
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 40D), t.Respuesta)
        ' This return names the 40 accrual just made, which TransPunto still holds, and with the
        ' lot open it comes back as an annulment; 0 is passed as the amount, yet the window shows
        ' 40.00 annulled.
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.DevAcreditarPunto, 0D, 0, t.TransPunto), t.Respuesta)
        Assert.Equal(TAPunto.TIPO_OPERACION.AnulAcreditarPunto, t.Operacion)

        Dim dVistos As New Dictionary(Of String, String)
        t.IdConcentrador = 1
        t.NoMostrarMensaje = False
        Call New Guion().Luego("frmEstadoCierre", Sub(f)
                                                      Dim cmd = Campo(Of Button)(f, "_cmdCancelar")
                                                      Dim dFin As Date = Now.AddSeconds(30)
                                                      ' Pumps messages for up to 30 seconds until the
                                                      ' cancel button is enabled, and only then reads the
                                                      ' labels, so the asserts below see the figures after
                                                      ' the closing has run.
                                                      Do Until cmd.Enabled OrElse Now > dFin
                                                          Application.DoEvents()
                                                          Threading.Thread.Sleep(20)
                                                      Loop
                                                      For Each s In {"lblTotComp", "lblMontComp", "lblTotAn", "lblMontAn", "lblTotDev", "lblProcF", "lblEstado"}
                                                          dVistos(s) = Campo(Of Label)(f, "_" & s).Text
                                                      Next
                                                      cmd.PerformClick()
                                                  End Sub).Correr(Sub() Assert.True(t.ProcesarCierre(), t.Respuesta))
        ' Expected figures: two accruals, 150 + 40 = 190.00; one annulment of 40.00; no returns;
        ' three transactions processed, all closed in lot 1.
        Assert.Equal("2", dVistos("lblTotComp"))
        Assert.Equal("190.00", dVistos("lblMontComp"))
        Assert.Equal("1", dVistos("lblTotAn"))
        Assert.Equal("40.00", dVistos("lblMontAn"))
        Assert.Equal("0", dVistos("lblTotDev"))
        Assert.Equal("3", dVistos("lblProcF"))
        Assert.Equal("Lote Cerrado", dVistos("lblEstado"))

        Dim dt = Sql("SELECT cerrada, lote FROM transaccion")
        Assert.Equal(3, dt.Rows.Count)
        For Each dr As DataRow In dt.Rows
            Assert.True(dr("cerrada"))
            Assert.Equal(1, dr("lote"))
        Next
        Assert.Equal(1L, Sql("SELECT count(*) FROM cierre WHERE lote = 1 AND totcompra = 2 AND totanulacion = 1").Rows(0)(0))
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub Cierre_que_falla_en_frmEstadoCierre_muestra_el_error()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 150D), t.Respuesta)
        ' Dropping the cierre table makes the closing fail, and the message box text is expected
        ' to name that table.
        Sql("DROP TABLE cierre")
        t.IdConcentrador = 1
        t.NoMostrarMensaje = False
        Dim sMensaje As String = ""
        ' The message box is answered first and the status window is cancelled after it; only the
        ' message is checked, not ProcesarCierre's result.
        Call New Guion().Luego("MessageBoxForm", Sub(f)
                                                     sMensaje = Campo(Of String)(f, "msgbox_text")
                                                     f.DialogResult = DialogResult.OK
                                                 End Sub).Luego("frmEstadoCierre", Sub(f) Campo(Of Button)(f, "_cmdCancelar").PerformClick()).Correr(Sub() t.ProcesarCierre())
        Assert.Contains("cierre", sMensaje)
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub Cierre_a_concentrador_inalcanzable_falla_y_deja_abiertas_sus_transacciones()
        Dim oSrv = Preparar(2)
        Dim t = NuevoTAPunto(oSrv)
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 150D, Nro:="6043001234567890"), t.Respuesta)
        t.NroDocumento = "100"
        ' Once confirmed with a document, the transaction carries a positive transaction number,
        ' which must survive the failed closing below.
        Assert.True(t.ConfirmarTransaccion(), t.Respuesta)

        t.IdConcentrador = 2
        t.NoMostrarMensaje = True
        ' Concentrator 2 cannot be reached here; with messages off the failure shows only in
        ' Respuesta, the transaction stays open and no cierre row is written.
        Assert.False(t.ProcesarCierre())
        Assert.Contains("Concentrador No Disponible", t.Respuesta)
        Dim dt = Sql("SELECT cerrada, transaccion FROM transaccion")
        Assert.Equal(1, dt.Rows.Count)
        Assert.False(dt.Rows(0)("cerrada"))
        Assert.True(dt.Rows(0)("transaccion") > 0)
        Assert.Equal(0L, Sql("SELECT count(*) FROM cierre").Rows(0)(0))
        oSrv.Detener()
    End Sub

End Class
