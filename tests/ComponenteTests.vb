Imports TAPuntoLCliente

Public Class ComponenteTests

    <Fact>
    Public Sub Acreditacion_con_numero_tecleado_aprueba_y_su_voucher_muestra_numero_enmascarado()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        ' An accrual of 150 yields 15 points, and the voucher shows the number masked to its first
        ' six and last four digits.
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 150D), t.Respuesta)
        Assert.Equal(15D, t.Puntos)
        Assert.True(t.ImprimirTransaccion(), t.Respuesta)
        Assert.Contains("604200******7890", t.TextoImpresion)
        Assert.Contains("$u 150.00", t.TextoImpresion)
        Assert.Contains("Puntos: 15.00", t.TextoImpresion)
        ' The transaction row also stores the masked number, not the full one, along with the same
        ' 15 points.
        Dim dr = Sql("SELECT nrotarjeta, puntos FROM transaccion").Rows(0)
        Assert.Equal("604200******7890", dr("nrotarjeta"))
        Assert.Equal(15D, CDec(dr("puntos")))
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub Consulta_canje_devoluciones_y_anulaciones_siguen_la_respuesta_del_gateway()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 150D))
        Dim sAcred As String = t.TransPunto
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.ConsultaTarjeta))
        Assert.Equal(15D, t.Puntos)

        ' Asking for 20 in Operar's fourth argument against a balance of 15 is refused with code
        ' 51, and a refusal's Respuesta begins with "TAPunto - ".
        Assert.False(Operar(t, TAPunto.TIPO_OPERACION.CanjePunto, 0, 20D))
        Assert.Equal("51", t.CodRespuesta)
        Assert.StartsWith("TAPunto - ", t.Respuesta)
        ' The same redemption given 5 as its amount succeeds, and Puntos then reports 5.
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.CanjePunto, 5D))
        Assert.Equal(5D, t.Puntos)
        Dim sCanje As String = t.TransPunto

        ' Returns of transactions still in the open lot come back as annulments.
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.DevCanjePunto, 5D, 0, sCanje))
        Assert.Equal(TAPunto.TIPO_OPERACION.AnulCanjePunto, t.Operacion)
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.DevAcreditarPunto, 150D, 0, sAcred))
        Assert.Equal(TAPunto.TIPO_OPERACION.AnulAcreditarPunto, t.Operacion)
        ' An annulment is stored with operation code E, whether it was converted from a return or
        ' asked for directly.
        Assert.Equal("E", Sql("SELECT operacion FROM transaccion ORDER BY id DESC LIMIT 1").Rows(0)(0))

        ' An annulment asked for directly, once.
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 150D))
        sAcred = t.TransPunto
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AnulAcreditarPunto, 150D, 0, sAcred), t.Respuesta)
        Assert.Equal(TAPunto.TIPO_OPERACION.AnulAcreditarPunto, t.Operacion)
        Assert.Equal("E", Sql("SELECT operacion FROM transaccion ORDER BY id DESC LIMIT 1").Rows(0)(0))
        ' The balance is back to 0: the first accrual's 15 and the redemption were both annulled,
        ' and the second accrual's 15 was annulled just above.
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.ConsultaTarjeta))
        Assert.Equal(0D, t.Puntos)
        ' Annulling the same transaction a second time is refused with code 94.
        Assert.False(Operar(t, TAPunto.TIPO_OPERACION.AnulAcreditarPunto, 150D, 0, sAcred))
        Assert.Equal("94", t.CodRespuesta)
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub ProcesarTarjeta_acepta_banda_track_II_y_lectura_guardada()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        ' LeerBanda parses the card name and holder from the band and keeps the raw read in
        ' caja_lectura, under the id it leaves in BandaTarjetaId.
        Assert.True(t.LeerBanda(BANDA), t.Respuesta)
        Assert.Equal("TARJETA PUNTO", t.Tarjeta)
        Assert.Equal("PEREZ/JUAN", t.Titular)
        Dim nId As Integer = t.BandaTarjetaId
        Assert.Equal(BANDA, Sql("SELECT banda FROM caja_lectura WHERE id = @p0", nId).Rows(0)(0))

        ' A web caller processes the kept read by its id; a query keeps it, an accrual deletes it.
        Dim w = NuevoTAPunto(oSrv)
        w.ApWEB = True
        w.BandaTarjetaId = nId
        w.Operacion = TAPunto.TIPO_OPERACION.ConsultaTarjeta
        Assert.True(w.ProcesarTarjeta(), w.Respuesta)
        ' A kept read is processed as a band read, not as manual entry.
        Assert.Equal(TAPunto.TIPO_MODOLECTURA.LecBANDA, w.ModoLectura)
        Assert.Equal(1, Sql("SELECT id FROM caja_lectura").Rows.Count)
        w.BandaTarjetaId = nId
        w.Operacion = TAPunto.TIPO_OPERACION.AcreditarPunto
        w.Monto = 20D
        Assert.True(w.ProcesarTarjeta(), w.Respuesta)
        Assert.Equal(0, Sql("SELECT id FROM caja_lectura").Rows.Count)

        w.BandaTarjetaId = nId
        ' Once the accrual has deleted the kept read, its id is no longer accepted.
        Assert.False(w.ProcesarTarjeta())
        Assert.Contains("ERROR - Registro de Banda Tarjeta NO Vigente", w.Respuesta)

        ' Track II alone is enough for a query; the balance of 2 points comes from the 20 accrued
        ' above, at the same ratio as 150 giving 15.
        w.TrackII = "6042001234567890=3012101"
        w.Operacion = TAPunto.TIPO_OPERACION.ConsultaTarjeta
        Assert.True(w.ProcesarTarjeta(), w.Respuesta)
        Assert.Equal(2D, w.Puntos)
        w.BandaTarjeta = BANDA
        Assert.True(w.ProcesarTarjeta(), w.Respuesta)
        ' The holder parsed from the band is stored on the transaction row.
        Assert.Equal("PEREZ/JUAN", Sql("SELECT titular FROM transaccion").Rows(0)(0))
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub ProcesarTarjeta_rechaza_tarjeta_desconocida_ingreso_manual_no_permitido_empresa_vacia_y_gateway_caido()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        ' A number whose prefix matches no card type is refused.
        Assert.False(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 10D, Nro:="9999001234567890"))
        Assert.Equal("TAPunto - ERROR - Tarjeta No Valida", t.Respuesta)

        ' With parameter 31 off, the same number typed in by hand is refused as manual entry.
        Sql("UPDATE tarjeta_parametro SET partarvalor = false WHERE partarid = 31")
        Assert.False(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 10D))
        Assert.Contains("Ingreso Manual No Permitido", t.Respuesta)

        t.Empresa = ""
        Assert.False(Operar(t, TAPunto.TIPO_OPERACION.ConsultaTarjeta))
        Assert.Contains("Debe de Ingresar Código de Empresa", t.Respuesta)
        t.Empresa = "EMP1"

        ' With the gateway server stopped, the query fails with 96; none of the refusals in this
        ' test left a transaction row.
        oSrv.Detener()
        Assert.False(Operar(t, TAPunto.TIPO_OPERACION.ConsultaTarjeta))
        Assert.Equal("96", t.CodRespuesta)
        Assert.Equal(0, Sql("SELECT id FROM transaccion").Rows.Count)
    End Sub

    <Fact>
    Public Sub ProcesarTarjeta_lee_banda_de_un_track_y_rechaza_banda_track_II_y_vencimiento_mal_formados()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        t.Operacion = TAPunto.TIPO_OPERACION.ConsultaTarjeta
        ' A band with only track II, between ; and ?, still reads as a band.
        t.BandaTarjeta = ";6042001234567890=3012101?" & vbCr
        Assert.True(t.ProcesarTarjeta(), t.Respuesta)
        Assert.Equal(TAPunto.TIPO_MODOLECTURA.LecBANDA, t.ModoLectura)

        t.BandaTarjeta = "%BPEREZ?" & vbCr
        Assert.False(t.ProcesarTarjeta())
        Assert.Contains("ERROR - Banda Magnetica no Valida", t.Respuesta)
        t.TrackII = "6042001234567890"
        Assert.False(t.ProcesarTarjeta())
        Assert.Contains("ERROR - TrackII Incorrecto", t.Respuesta)

        ' Each bad expiry is refused before the gateway: empty, month out of range, or a
        ' non-digit. Because 0120 passes this check while 1330 fails it as a month, the month is
        ' taken from the first two digits.
        For Each v In {({"", "Falta Especificar Fecha"}), ({"1330", "Mal Especificado Mes"}), ({"12A0", "Mal Especificada Fecha"})}
            Assert.False(Operar(t, TAPunto.TIPO_OPERACION.ConsultaTarjeta, Vencimiento:=v(0)))
            Assert.Contains(v(1), t.Respuesta)
        Next
        ' A well-formed expiry that has passed is the gateway's to refuse.
        Assert.False(Operar(t, TAPunto.TIPO_OPERACION.ConsultaTarjeta, Vencimiento:="0120"))
        Assert.Equal("54", t.CodRespuesta)
        ' No refused read in this test, whether refused locally or by the gateway, left a
        ' transaction row.
        Assert.Equal(0, Sql("SELECT id FROM transaccion").Rows.Count)
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub ProcesarTALink_con_forma_de_pago_rubro_y_factura_aprueba()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        t.Monto = 150.5D
        t.NroFactura("A", "123")
        t.FormaPagoMonto("3", 150.5D)
        t.RubroMonto("7", 150.5D)
        ' A link sale with an invoice, payment form 3 and item 7, each for the full 150.50, is
        ' approved and stored with operation code L.
        Assert.True(t.ProcesarTALink(), t.Respuesta)
        Assert.True(t.TransPunto > 0)
        Assert.Equal("L", Sql("SELECT operacion FROM transaccion").Rows(0)(0))
        ' DecimalTXT scales by ten to the power of the decimals and drops the separator: 150.5
        ' with 2 decimals gives 15050.
        Assert.Equal("15050", New TAPLibBase().DecimalTXT(150.5D, 2))
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub Transaccion_fuera_de_linea_se_confirma_con_documento_y_se_imprime()
        Dim oSrv = Preparar(2)
        Dim t = NuevoTAPunto(oSrv)
        ' In this setup a 6043 card is approved manually, offline, and left pending; its voucher
        ' is marked (OFF LINE).
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 100D, Nro:="6043001234567890"), t.Respuesta)
        Assert.True(t.AutorizacionManual)
        Assert.True(t.TransPend > 0)
        Assert.True(t.ImprimirTransaccion(), t.Respuesta)
        Assert.Contains("(OFF LINE)", t.TextoImpresion)

        ' Confirming needs a document number; once one is given, the row is confirmed and gets a
        ' positive transaction number.
        Assert.False(t.ConfirmarTransaccion())
        Assert.Equal("Debe Especificarse Nro de Documento", t.Respuesta.Replace("TAPunto - ", ""))
        t.NroDocumento = "F001"
        Assert.True(t.ConfirmarTransaccion(), t.Respuesta)
        Dim dr = Sql("SELECT confirmada, nrodocumento, transaccion FROM transaccion").Rows(0)
        Assert.True(dr("confirmada"))
        Assert.True(dr("transaccion") > 0)

        ' Vouchers are looked up by document number; F002 was never used, so that lookup fails.
        Assert.True(t.ImprimirVoucher("F001", TAPunto.TIPO_OPERACION.AcreditarPunto), t.Respuesta)
        Assert.Contains("604300******7890", t.TextoImpresion)
        Assert.False(t.ImprimirVoucher("F002", TAPunto.TIPO_OPERACION.AcreditarPunto))
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub Cierre_silencioso_cierra_el_lote_por_moneda_y_se_reimprime()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        ' Two peso operations (an accrual of 150 and a redemption of 5) and one dollar accrual of
        ' 30 all go into lot 1.
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 150D))
        Dim sAcred As String = t.TransPunto
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.CanjePunto, 5D))
        t.Moneda = TAPunto.TIPO_MONEDA.Dolares
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 30D))

        t.NoMostrarMensaje = True
        t.IdConcentrador = 1
        Assert.True(t.ProcesarCierre(), t.Respuesta)
        Assert.Equal("1", t.Lote)
        Assert.Equal(0, Sql("SELECT id FROM transaccion WHERE NOT cerrada OR lote <> 1").Rows.Count)
        ' The lot gets one cierre row for each currency.
        Assert.Equal(2, Sql("SELECT id FROM cierre WHERE lote = 1").Rows.Count)

        Assert.True(t.ReImprimirCierre(), t.Respuesta)
        ' The reprinted closing counts both peso operations as purchases: 150 + 5 = 155.00.
        Assert.Contains("Compras: 2  155.00", t.TextoImpresion)
        ' The dollar closing alone shows only its 30.00; the peso call with last argument 2
        ' matches no closing and fails.
        Assert.True(t.ImprimirVoucherCierre("EMP1", "000001", "001", 1, TAPunto.TIPO_MONEDA.Dolares, 1), t.Respuesta)
        Assert.Contains("Compras: 1  30.00", t.TextoImpresion)
        Assert.DoesNotContain("155.00", t.TextoImpresion)
        Assert.False(t.ImprimirVoucherCierre("EMP1", "000001", "001", 1, TAPunto.TIPO_MONEDA.Pesos, 2))
        Assert.True(t.ReImprimirTransaccion())
        Assert.Contains("CANJE DE PUNTOS", t.TextoImpresion)

        ' Once the lot is closed a return stays a return.
        t.Moneda = TAPunto.TIPO_MONEDA.Pesos
        ' After the close the accrual is no longer in an open lot, so the return is not turned
        ' into an annulment, and it opens lot 2.
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.DevAcreditarPunto, 150D, 0, sAcred))
        Assert.Equal(TAPunto.TIPO_OPERACION.DevAcreditarPunto, t.Operacion)
        Assert.Equal("2", t.Lote)
        t.Liberar()
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub IniciarComponente_con_servidor_y_base_o_con_base_inaccesible()
        Dim oSrv = Preparar()
        ' The Npgsql connection string is split into the server, database, user and password that
        ' the component takes with ApBD.
        Dim oCadena As New System.Data.Common.DbConnectionStringBuilder With {.ConnectionString = CadenaBD}
        Dim t As New TAPunto
        t.ApBD = True
        t.Servidor = oCadena("Host")
        t.BaseDatos = oCadena("Database")
        t.Usuario = oCadena("Username")
        t.Password = oCadena("Password")
        t.DireccionIP = "127.0.0.1:" & oSrv.Puerto
        t.Empresa = "EMP1" : t.Deposito = "1" : t.Caja = "1"
        Assert.True(t.IniciarComponente(), t.Respuesta)
        ' The prepared database holds two concentrators.
        Assert.Equal(2, t.ConsultaConcentrador().Rows.Count)

        Dim u As New TAPunto
        ' Inserting x after Password= spoils the password, so starting fails with code 96, the
        ' same code a stopped gateway gives.
        u.StringConexion = CadenaBD.Replace("Password=", "Password=x")
        Assert.False(u.IniciarComponente())
        Assert.Equal("96", u.CodRespuesta)
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub Enlace_al_gateway_se_conecta_sin_bloquear_y_avisa_cada_cambio()
        Dim oSrv = Preparar()
        Dim oBase As New TAPLibBase With {.StringConexion = CadenaBD, .IpDestino = "127.0.0.1:" & oSrv.Puerto}
        Dim oEstados As New List(Of String)
        ' The list is locked because the link is made without blocking, so state changes may
        ' arrive off the test thread while it polls below.
        AddHandler oBase.EstadoConexion, Sub(s)
                                             SyncLock oEstados
                                                 oEstados.Add(s)
                                             End SyncLock
                                         End Sub
        ' The link may not be up when IniciarTAPunto returns, so TcpConectado is polled for up to
        ' 5 seconds.
        Assert.True(oBase.IniciarTAPunto())
        Dim dHasta = Now.AddSeconds(5)
        Do Until oBase.TcpConectado OrElse Now > dHasta
            Threading.Thread.Sleep(20)
        Loop
        Assert.Equal("Conexión Establecida", oBase.TcpEstado)
        oBase.LiberarTAPunto(True)
        ' Exactly two changes are expected, in this order, and the closed state must already be
        ' reported when LiberarTAPunto returns.
        Assert.Equal({"Conexión Establecida", "Conexión Cerrada"}, oEstados.ToArray)
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub BuscoTarjeta_toma_el_prefijo_mas_largo_y_los_parametros_del_local()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        ' Card 604299... is expected to resolve to card type 2, whose parameters for EMP1 at local
        ' 000001 allow accrual.
        Assert.True(t.BuscoTarjeta("6042991234567890", "EMP1", "000001"))
        Assert.Equal(2, t.ParTarjeta.IdTarjeta)
        Assert.True(t.ParTarjeta.Acreditar)
        ' Company OTRA still finds the same card, but under that company's parameters accrual is
        ' not allowed.
        Assert.True(t.BuscoTarjeta("6042991234567890", "OTRA", "000001"))
        Assert.False(t.ParTarjeta.Acreditar)
        ' A 5042 prefix matches no card type.
        Assert.False(t.BuscoTarjeta("5042991234567890", "EMP1", "000001"))
        ' The mask keeps the first six and last four digits; a ten-digit number keeps only its
        ' last four, behind six asterisks.
        Assert.Equal("604299******7890", t.MascaraNroTarjeta("6042991234567890"))
        Assert.Equal("******7890", t.MascaraNroTarjeta("1234567890"))
        t.LiberarTarjeta()
        oSrv.Detener()
    End Sub

End Class
