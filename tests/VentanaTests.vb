Imports System.ComponentModel
Imports System.IO
Imports System.Reflection

''' <summary>
''' The terminal window that TAPunto.RealizarConsulta opens, driven as a user would: a Guion step acts
''' on the window and answers, with a Guion of its own, each dialog that a click opens. What the steps
''' see is kept and asserted once the window is closed.
''' </summary>
Public Class VentanaTests

    ''' <summary>
    ''' Xvfb has no window manager, so the window is never activated: Activated is raised by hand. A
    ''' window left open after 15 s is closed, so a broken step fails (with a message box's text)
    ''' instead of hanging.
    ''' </summary>
    Private Sub EnVentana(ByVal t As TAPunto, ByVal Accion As Action(Of frmTAPunto))
        ' Holds the type name and any message-box text of each window the watchdog had to close;
        ' it stays empty when every step finishes in time.
        Dim sCerradas As String = ""
        ' A Windows Forms timer ticks on the UI thread even inside nested modal loops, so it can
        ' reach whichever window is on top; Using disposes it, so it cannot fire during a later
        ' test.
        Using oVigia As New Timer With {.Interval = 15000}
            AddHandler oVigia.Tick, Sub()
                Dim f As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                ' GetField returns Nothing for forms without msgbox_text, and the ?. then yields
                ' Nothing, which CStr turns into an empty string, so only the name is kept.
                sCerradas &= f.GetType.Name & " " & CStr(f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f)) & "; "
                ' DialogResult is set before Close, so a ShowDialog waiting on this window returns
                ' Cancel and the code under test goes on.
                f.DialogResult = DialogResult.Cancel
                f.Close()
            End Sub
            oVigia.Start()
            ' The outer Guion has one step. Each Responder inside Accion starts a nested modal
            ' loop with its own Guion, so the outer step returns only after all nested dialogs are
            ' answered.
            Call New Guion().Luego("frmTAPunto", Sub(f)
                Disparar(f, "OnActivated", EventArgs.Empty)
                Accion(CType(f, frmTAPunto))
            End Sub).Correr(Sub() t.RealizarConsulta())
        End Using
        ' Checked after the Using block, so the watchdog is already disposed when a failure is
        ' reported.
        Assert.True(sCerradas = "", "Cerradas por tiempo: " & sCerradas)
    End Sub

    Private Sub Responder(ByVal Tipo As String, ByVal Accion As Action(Of Form), ByVal Llamada As Action)
        ' Correr asserts that the queue is empty, so a dialog that never opens fails the test
        ' instead of being skipped silently.
        Call New Guion().Luego(Tipo, Accion).Correr(Llamada)
    End Sub

    ''' <summary>The sample card typed by hand, with the data that its parameters ask for.</summary>
    Private Sub TeclearTarjeta(ByVal w As frmTAPunto)
        w.txtNroTarjeta.Text = TARJETA
        ' Setting Text from code does not raise Validating, so it is raised by hand to run the
        ' number's validation before the other fields are filled.
        Disparar(w.txtNroTarjeta, "OnValidating", New CancelEventArgs)
        w.txtTitular.Text = "PEREZ JUAN"
        w.txtVencimiento.Text = "1230"
        DatosPedidos(w)
    End Sub

    Private Sub DatosPedidos(ByVal w As frmTAPunto)
        w.txtCVC.Text = "123"
        w.txtCI.Text = "12345678"
        w.txtNroFactura.Text = "A000123"
        w.txtCiUsu.Text = "87654321"
    End Sub

    <Fact>
    Public Sub Ventana_acredita_con_tarjeta_tecleada_confirma_voucher_reimprime_con_F3_y_autoriza_canje_manual()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        t.Componente = False
        Dim v As New Dictionary(Of String, String)
        EnVentana(t, Sub(w)
            w.optAcreditar.Checked = True
            w.txtMonto.Text = "150"
            TeclearTarjeta(w)
            ' The click runs inside Responder's Correr: frmRespuesta opens modally, and the click
            ' returns only after the step confirms it.
            Responder("frmRespuesta", Sub(f)
                v("acred") = CType(f, frmRespuesta).lblAprobado.Text
                CType(f, frmRespuesta).cmdConfirmar.PerformClick()
            End Sub, Sub() w.cmdProcesar.PerformClick())
            ' Read after confirming, so it holds the voucher; the reprint below is expected to
            ' append to this text, not replace it.
            v("voucher") = t.TextoImpresion
            ' F3 on the tab control is expected to open a message box, and Yes accepts the
            ' reprint.
            Responder("MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes, Sub() Disparar(w.TabTAP, "OnKeyDown", New KeyEventArgs(Keys.F3)))
            ' Taking everything past the first voucher's length leaves only the reprinted copy,
            ' which must equal the first voucher.
            v("reimpreso") = t.TextoImpresion.Substring(v("voucher").Length)
            ' A redemption above the card's 15 points is refused, then authorized by hand.
            w.optCanjePto.Checked = True
            w.txtMonto.Text = "100"
            TeclearTarjeta(w)
            Responder("frmRespuesta", Sub(f)
                Dim r = CType(f, frmRespuesta)
                ' The approval label and response code are joined; a refusal is expected to give
                ' "NO51".
                v("canje") = r.lblAprobado.Text & r.drMen("CodRespuesta")
                ' Manual path: open manual entry, type an authorization code, authorize, then read
                ' the label again before confirming.
                r.cmdManual.PerformClick()
                r.txtAutorizacion.Text = "4321"
                r.cmdAutorizar.PerformClick()
                v("manual") = r.lblAprobado.Text
                r.cmdConfirmar.PerformClick()
            End Sub, Sub() w.cmdProcesar.PerformClick())
            w.cmdCancelar.PerformClick()
        End Sub)
        Assert.Equal("SI", v("acred"))
        Assert.Contains("604200******7890", v("voucher"))
        Assert.Equal(v("voucher"), v("reimpreso"))
        Assert.Equal("NO51", v("canje"))
        Assert.Equal("SI", v("manual"))
        ' Exactly one redemption row is expected, with a positive idtarjetaoff.
        Dim dt = Sql("SELECT idtarjetaoff FROM transaccion WHERE operacion = 'C'")
        Assert.True(dt.Rows.Count = 1 AndAlso dt.Rows(0)("idtarjetaoff") > 0)
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub Ventana_acredita_con_tarjeta_deslizada_y_la_consulta_muestra_el_saldo()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        t.Componente = False
        Dim v As New Dictionary(Of String, String)
        EnVentana(t, Sub(w)
            w.optAcreditar.Checked = True
            w.txtMonto.Text = "150"
            ' Enter on the amount is expected to open the reading window; the swiped track then
            ' fills txtNroTarjeta with the masked number.
            Responder("frmLeeTarjeta", Sub(f) Teclear(f, BANDA), Sub() Teclear(w.txtMonto, vbCr))
            v("nro") = w.txtNroTarjeta.Text
            DatosPedidos(w)
            Responder("frmRespuesta", Sub(f) CType(f, frmRespuesta).cmdConfirmar.PerformClick(), Sub() w.cmdProcesar.PerformClick())
            w.optConsulta.Checked = True
            TeclearTarjeta(w)
            Responder("frmRespuesta", Sub(f)
                ' The window is closed directly rather than confirmed; its text is expected to end
                ' with the balance, 15 points after crediting 150.
                v("saldo") = CType(f, frmRespuesta).lblRespuesta.Text
                f.Close()
            End Sub, Sub() w.cmdProcesar.PerformClick())
            w.cmdCancelar.PerformClick()
        End Sub)
        Assert.Equal("604200******7890", v("nro"))
        Assert.EndsWith("Saldo: 15 Puntos", v("saldo"))
        ' titular is expected as read from the track, with the slash, not the "PEREZ JUAN" typed
        ' for the balance query.
        Dim dr = Sql("SELECT titular, puntos FROM transaccion").Rows(0)
        Assert.Equal("PEREZ/JUAN", dr("titular"))
        Assert.Equal(15D, CDec(dr("puntos")))
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub Componente_con_concentrador_caido_acredita_fuera_de_linea_y_devuelve_la_CI_de_usuario_tecleada()
        ' Per the test name, passing 1 to Preparar leaves the concentrator down, so the credit is
        ' expected to be approved offline as a manual authorization.
        Dim oSrv = Preparar(1)
        Dim t = NuevoTAPunto(oSrv)
        t.Usuario = "USUARIO_HOST"
        t.Operacion = TAPunto.TIPO_OPERACION.AcreditarPunto
        t.Monto = 150D
        ' Operation and amount come preset from the host, so only the card data is typed before
        ' processing.
        EnVentana(t, Sub(w)
            TeclearTarjeta(w)
            w.cmdProcesar.PerformClick()
        End Sub)
        Assert.True(t.Aprobado, t.Respuesta)
        Assert.True(t.AutorizacionManual)
        ' This is the user CI that DatosPedidos typed into txtCiUsu.
        Assert.Equal("87654321", t.UsuarioCI)
        ' The database user that the host gave is kept.
        Dim oBase As TAPuntoLCliente.TAPLibBase = t.GetType.GetField("cLibBase", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(t)
        Assert.Equal("USUARIO_HOST", oBase.Usuario)
        ' Re-initializing after the offline credit is expected to succeed.
        Assert.True(t.IniciarComponente(), t.Respuesta)
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub Componente_devuelve_en_la_ventana_una_acreditacion_de_lote_cerrado()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 150D), t.Respuesta)
        ' Kept as the original document for the refund after the batch is closed.
        Dim sDoc As String = t.TransPunto
        t.IdConcentrador = 1
        t.NoMostrarMensaje = True
        ' The close runs with no Guion or watchdog, so NoMostrarMensaje is set before it.
        Assert.True(t.ProcesarCierre(), t.Respuesta)
        t.Operacion = TAPunto.TIPO_OPERACION.AcreditarPunto
        EnVentana(t, Sub(w)
            w.optDevAcreditar.Checked = True
            w.txtDocOrg.Text = sDoc
            TeclearTarjeta(w)
            w.cmdProcesar.PerformClick()
        End Sub)
        Assert.True(t.Aprobado, t.Respuesta)
        ' Choosing the refund option in the window is expected to change the preset Operacion.
        Assert.Equal(TAPunto.TIPO_OPERACION.DevAcreditarPunto, t.Operacion)
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub Cierre_en_la_ventana_muestra_su_progreso_cierra_el_lote_y_sin_gateway_deja_la_conexion_cerrada()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        Assert.True(Operar(t, TAPunto.TIPO_OPERACION.AcreditarPunto, 150D), t.Respuesta)
        t.Componente = False
        Dim lTextos As New List(Of String)
        Dim v As New Dictionary(Of String, String)
        EnVentana(t, Sub(w)
            v("antes") = w.lblConexion.Text
            w.optCierre.Checked = True
            w.cmbTarjeta.SelectedItem = "000 - TODAS"
            ' Only the last label text would be left after the click returns, so every
            ' intermediate progress text is recorded.
            AddHandler w.lblICierre.TextChanged, Sub() lTextos.Add(w.lblICierre.Text)
            w.cmdProcesar.PerformClick()
            v("cierre") = w.lblICierre.Text
            ' The client learns that the gateway stopped on the next exchange.
            oSrv.Detener()
            ' After the gateway stops, this second click is expected to find the link closed.
            w.cmdProcesar.PerformClick()
            v("despues") = w.lblConexion.Text
            w.cmdCancelar.PerformClick()
        End Sub)
        Assert.Contains("Procesando Transaccion 1 de 1", lTextos)
        Assert.Contains("Enviando Cierre", lTextos)
        Assert.Equal("Lote Cerrado", v("cierre"))
        Assert.Equal(0, Sql("SELECT id FROM transaccion WHERE NOT cerrada").Rows.Count)
        Assert.Equal("Conexión Establecida", v("antes"))
        Assert.Equal("Conexión Cerrada", v("despues"))
    End Sub

    <Fact>
    Public Sub Pestanas_de_configuracion_e_impresion_guardan_reconectan_y_un_TAPunto_nuevo_las_usa()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        ' A unique file name, so runs cannot read each other's connection file.
        Dim sUDL As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".udl")
        ' The builder splits CadenaBD into key/value pairs, whose keys fill the dialog's fields.
        Dim oBD As New Common.DbConnectionStringBuilder With {.ConnectionString = CadenaBD}
        Dim v As New Dictionary(Of String, String)
        EnVentana(t, Sub(w)
            w.TabTAP.SelectedTab = w.tbConfig
            w.txtEmpresa.Text = "EMP1"
            w.txtDeposito.Text = "1"
            w.txtCaja.Text = "9"
            w.txtDireccionIP.Text = "127.0.0.1:" & oSrv.Puerto
            Responder("frmCxBD", Sub(f)
                Dim c = CType(f, frmCxBD)
                c.txtServidor.Text = oBD("Host")
                c.txtBaseDato.Text = oBD("Database")
                c.txtUsuario.Text = oBD("Username")
                c.txtClave.Text = oBD("Password")
                c.txtNomArch.Text = sUDL
                c.cmdAceptar.PerformClick()
            End Sub, Sub() w.cmdConfUDL.PerformClick())
            v("ruta") = w.txtRutaUDL.Text
            ' Saving closes the link at once; it opens again on another thread, which reaches the
            ' label through Invoke.
            w.cmdActualizar.PerformClick()
            v("cerrada") = w.lblConexion.Text
            v("guardados") = w.txtDeposito.Text & " " & w.txtCaja.Text
            ' Polls for at most 100 × 20 ms = 2 s; DoEvents lets the other thread's Invoke run on
            ' this UI thread.
            For i As Integer = 1 To 100
                If w.lblConexion.Text <> v("cerrada") Then Exit For
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Next
            v("establecida") = w.lblConexion.Text
            w.TabTAP.SelectedTab = w.tbImpresion
            w.chkImpresion.Checked = True
            w.cboImpresora.SelectedIndex = 2
            w.cboCopias.SelectedIndex = 1
            w.txtNomComercio.Text = "COMERCIO VENTANA"
            w.txtRucComercio.Text = "210000000011"
            w.txtDirTelComercio.Text = "CALLE 1 - TEL 2"
            w.cmdActualImpre.PerformClick()
            w.TabTAP.SelectedTab = w.tbTAPunto
            w.cmdCancelar.PerformClick()
        End Sub)
        ' t2 is built before DeleteSetting clears the saved settings, so the checks below show
        ' what it took from them when constructed; clearing keeps them from reaching later tests.
        Dim t2 As New TAPunto
        DeleteSetting("TAPunto")
        Assert.Equal(sUDL, v("ruta"))
        Assert.Equal("Conexión Cerrada", v("cerrada"))
        Assert.Equal("Conexión Establecida", v("establecida"))
        ' The typed "1" and "9" are expected to come back zero-padded to six and three digits once
        ' saved.
        Assert.Equal("000001 009", v("guardados"))
        Assert.Equal(sUDL, t2.RutaUDL)
        Assert.True(t2.IniciarComponente(), t2.Respuesta)
        Assert.Equal(7, t2.PPPuerto)
        Assert.Equal("COMERCIO VENTANA", t2.Comercio)
        Assert.Equal("210000000011", t2.RucComercio)
        Assert.Equal(2S, t2.Copias)
        t2.Liberar()
        File.Delete(sUDL)
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub Monto_pasa_a_dolares_al_cambio_y_con_Enter_toma_formato_y_abre_la_lectura()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        t.Componente = False
        ' At 40 per dollar, the 400 typed in pesos is expected to become 400 / 40 = 10, shown as
        ' "10.00".
        t.TipCamDolar = 40D
        Dim v As New Dictionary(Of String, Object)
        EnVentana(t, Sub(w)
            w.optAcreditar.Checked = True
            w.txtMonto.Text = "400"
            w.optDolares.Checked = True
            v("dolares") = w.txtMonto.Text
            w.txtMonto.Text = "1234.5"
            Responder("frmLeeTarjeta", Sub(f)
                v("lectura") = CType(f, frmLeeTarjeta).lblMonto.Text
                Disparar(f, "OnKeyDown", New KeyEventArgs(Keys.Escape))
            End Sub, Sub() Teclear(w.txtMonto, vbCr))
            v("formato") = w.txtMonto.Text
            Dim eLetra As New KeyPressEventArgs("A"c), eDigito As New KeyPressEventArgs("5"c)
            Disparar(w.txtNroTarjeta, "OnKeyPress", eLetra)
            Disparar(w.txtNroTarjeta, "OnKeyPress", eDigito)
            ' Handled True means the letter was rejected; the digit is expected to pass through.
            v("letra") = eLetra.Handled
            v("digito") = eDigito.Handled
            w.cmdCancelar.PerformClick()
        End Sub)
        Assert.Equal("10.00", v("dolares"))
        Assert.Equal("u$s 1,234.50", v("lectura"))
        Assert.Equal("1,234.50", v("formato"))
        Assert.True(v("letra"))
        Assert.False(v("digito"))
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub frmPruebaTAP_se_abre()
        ' Shown non-modally, so no Guion is needed to close it.
        Using f As New frmPruebaTAP
            f.Show()
            Assert.True(f.Visible)
            f.Close()
        End Using
    End Sub

End Class
