Imports System.IO

Public Class LecturaTests

    <Fact>
    Public Sub LeerTarjeta_con_banda_tecleada_devuelve_tarjeta_su_id_numero_y_titular()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        Dim bLeida As Boolean
        ' The step is queued before Correr because LeerTarjeta shows frmLeeTarjeta modally and
        ' returns only after the track string is typed; Teclear sends it as one KeyPress per
        ' character, carriage returns included.
        Call New Guion().Luego("frmLeeTarjeta", Sub(f) Teclear(f, BANDA)).Correr(Sub() bLeida = t.LeerTarjeta())
        Assert.True(bLeida, t.Respuesta)
        Assert.Equal("TARJETA PUNTO", t.Tarjeta)
        Assert.Equal(1S, t.IdTarjeta)
        ' The expected number keeps the first six and last four digits, with six asterisks in
        ' between.
        Assert.Equal("604200******7890", t.NroTarjeta)
        Assert.Equal("PEREZ/JUAN", t.Titular)
        ' Replace changes every occurrence, so both tracks carry the new number; the same TAPunto
        ' is then expected to report another card type, masked number and holder.
        Call New Guion().Luego("frmLeeTarjeta", Sub(f) Teclear(f, BANDA.Replace("6042001234567890", "6042991111222233").Replace("PEREZ/JUAN", "GOMEZ/LUIS"))).Correr(Sub() bLeida = t.LeerTarjeta())
        Assert.True(bLeida, t.Respuesta)
        Assert.Equal("PUNTO ORO", t.Tarjeta)
        Assert.Equal("604299******2233", t.NroTarjeta)
        Assert.Equal("GOMEZ/LUIS", t.Titular)
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub LeerTarjeta_F1_deja_ingreso_manual_Escape_no_guarda_nada_y_tarjeta_desconocida_no_es_valida()
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv)
        Dim bLeida As Boolean = True
        ' After F1 the read is expected to fail, and the next ProcesarTarjeta to be refused with
        ' the F1 message.
        Call New Guion().Luego("frmLeeTarjeta", Sub(f) Disparar(f, "OnKeyDown", New KeyEventArgs(Keys.F1))).Correr(Sub() bLeida = t.LeerTarjeta())
        Assert.False(bLeida)
        t.Operacion = TAPunto.TIPO_OPERACION.AcreditarPunto
        t.Monto = 150D
        Assert.False(t.ProcesarTarjeta())
        Assert.Contains("Opcion F1 No Valida", t.Respuesta)

        bLeida = True
        Call New Guion().Luego("frmLeeTarjeta", Sub(f) Disparar(f, "OnKeyDown", New KeyEventArgs(Keys.Escape))).Correr(Sub() bLeida = t.LeerTarjeta())
        Assert.False(bLeida)
        Assert.DoesNotContain("ERROR", t.Respuesta)
        ' count(*) comes back as a 64-bit integer, hence 0L; Escape must leave no row in
        ' caja_lectura.
        Assert.Equal(0L, Sql("SELECT count(*) FROM caja_lectura").Rows(0)(0))

        bLeida = True
        ' With the prefix swapped on both tracks, the card is expected to be refused as not valid.
        Call New Guion().Luego("frmLeeTarjeta", Sub(f) Teclear(f, BANDA.Replace("6042", "7001"))).Correr(Sub() bLeida = t.LeerTarjeta())
        Assert.False(bLeida)
        Assert.Contains("Tarjeta No Valida", t.Respuesta)
        oSrv.Detener()
    End Sub

    <Fact>
    Public Sub LeerTarjeta_en_terminal_9_lee_el_PinPad_y_el_CHIP_recibe_la_autorizacion()
        Dim sPad As String = Path.Combine(Path.GetTempPath(), "PinPad7.txt")
        Dim oSrv = Preparar()
        Dim t = NuevoTAPunto(oSrv, "9")
        Dim bLeida As Boolean = True
        Dim sMensaje As String = ""
        Try
            ' Deleted first so that a file left by an earlier run cannot make the first read
            ' succeed.
            File.Delete(sPad)
            Call New Guion().Luego("MessageBoxForm", Sub(f)
                                                         sMensaje = Campo(Of String)(f, "msgbox_text")
                                                         f.DialogResult = DialogResult.OK
                                                     End Sub).Correr(Sub() bLeida = t.LeerTarjeta())
            Assert.False(bLeida)
            Assert.Contains("No hay tarjeta en el PinPad 7", sMensaje)

            ' The file holds a mode line and two tracks without sentinels; once it exists, the
            ' same read is expected to succeed in CHIP mode.
            File.WriteAllLines(sPad, {"CHIP", "B" & TARJETA & "^PEREZ/JUAN^3012101", TARJETA & "=3012101"})
            Assert.True(t.LeerTarjeta(), t.Respuesta)
            t.Operacion = TAPunto.TIPO_OPERACION.AcreditarPunto
            t.Monto = 150D
            Assert.True(t.ProcesarTarjeta(), t.Respuesta)
            Assert.Equal(TAPunto.TIPO_MODOLECTURA.LecCHIP, t.ModoLectura)
            ' The authorization response is expected to be appended as the file's last line.
            Assert.Equal("RESPUESTA 00 " & t.Autorizacion, File.ReadAllLines(sPad).Last)
        Finally
            File.Delete(sPad)
            oSrv.Detener()
        End Try
    End Sub

End Class
