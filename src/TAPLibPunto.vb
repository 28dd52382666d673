Imports TAPuntoICliente
Imports System.Drawing.Printing
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports Nad2010Dato

Namespace Global.TAPuntoLCliente

    ''' <summary>
    ''' The store's data and the operations of the points card: register parameters, card types, kept
    ''' reads, the exchange with the gateway, the journal, the close and the vouchers.
    ''' </summary>
    Public Class TAPLibPunto

        ''' <summary>
        ''' Raised by ProcesarCierre with code "N6" once for each open transaction being counted,
        ''' then with "N7" just before each close is sent.
        ''' </summary>
        Public Event ProcesoTransaccion(ByVal Empresa As String, ByVal Caja As String, ByVal Tarjeta As String, ByVal Operacion As String, ByVal TraProceso As Integer, ByVal TraTotal As Integer, ByVal CodProceso As String, ByVal Proceso As String)
        ''' <summary>
        ''' Raised once per currency after an approved close, carrying that currency's counts and
        ''' amounts for the three operation groups.
        ''' </summary>
        Public Event ProcesoCierre(ByVal Empresa As String, ByVal Caja As String, ByVal Tarjeta As String, ByVal Operacion As String, ByVal TotCompra As Integer, ByVal TotDevolucion As Integer, ByVal TotAnulacion As Integer, ByVal MontCompra As Decimal, ByVal MontDevolucion As Decimal, ByVal MontAnulacion As Decimal, ByVal CodProceso As String, ByVal Proceso As String)

        ''' <summary>
        ''' Shared base holding the settings, the database and the gateway link. Every exchange goes
        ''' through its Intercambio.
        ''' </summary>
        Private ReadOnly cLibBase As TAPLibBase
        Private ReadOnly Fto As New Nad2010.NadFormato

        ''' <summary>
        ''' Filled only by CargarParamISO; they stay 0 until it has run.
        ''' </summary>
        Public ReadOnly Property TipoTerminal As Short
        Public ReadOnly Property PPPuerto As Integer
        Public ReadOnly Property PPModelo As Integer
        ''' <summary>The voucher text printed since it was last cleared.</summary>
        Public Property TextoImpresion As String = ""

        Public Sub New(ByVal oLibBase As TAPLibBase)
            cLibBase = oLibBase
        End Sub

        ''' <summary>
        ''' Always delegates to the base, so a database released by LiberarTAPunto(True) is reopened
        ''' on the next query.
        ''' </summary>
        Private ReadOnly Property NadDato As NadDato
            Get
                Return cLibBase.NadDato
            End Get
        End Property

        ''' <summary>Loads the register's terminal row; a register without one is an error.</summary>
        Public Sub CargarParamISO(ByVal Empresa As String, ByVal Deposito As String, ByVal Caja As String)
            ' Only the first matching row is used. No row raises an ApplicationException naming
            ' the register.
            Dim dt As DataTable = NadDato.Consulta("SELECT tipoterminal, pppuerto, ppmodelo FROM caja_terminal WHERE empresa = @p0 AND deposito = @p1 AND caja = @p2", Empresa, Deposito, Caja)
            If dt.Rows.Count = 0 Then Throw New ApplicationException("Caja " & Caja & " sin Terminal Configurada")
            ' Assigned through the backing fields because the properties are read-only. A NULL
            ' column fails the conversion.
            _TipoTerminal = dt.Rows(0)("tipoterminal")
            _PPPuerto = dt.Rows(0)("pppuerto")
            _PPModelo = dt.Rows(0)("ppmodelo")
        End Sub

        ''' <summary>First six and last four digits shown; ten digits or fewer: all but the last four masked.</summary>
        Public Function MascaraNroTarjeta(ByVal Numero As String) As String
            ' "4111111111111111" (16 digits) gives "411111******1111". "1234567890" gives
            ' "******7890". "123" gives "123", since Math.Max stops the star count going negative.
            Numero = Trim(Numero)
            If Len(Numero) <= 10 Then Return New String("*"c, Math.Max(Len(Numero) - 4, 0)) & Right(Numero, 4)
            Return Left(Numero, 6) & New String("*"c, Len(Numero) - 10) & Right(Numero, 4)
        End Function

#Region "Tarjetas"

        ''' <summary>The card type with the longest number prefix that Nro starts with.</summary>
        Public Function BuscoTarjeta(ByVal Nro As String, ByRef IdConcentrador As Integer, ByRef IdTarjeta As Integer, ByRef Nombre As String) As Boolean
            ' Every prefix that Nro starts with matches, and the longest one wins: with prefixes
            ' "6" and "6035", "603512…" picks "6035". On False the ByRef arguments are left
            ' untouched.
            Dim dt As DataTable = NadDato.Consulta("SELECT tarid, conid, tarnombre FROM tarjeta WHERE @p0 LIKE tarprefijo || '%' ORDER BY length(tarprefijo) DESC LIMIT 1", Trim(Nro))
            If dt.Rows.Count = 0 Then Return False
            IdTarjeta = dt.Rows(0)("tarid")
            IdConcentrador = dt.Rows(0)("conid")
            Nombre = dt.Rows(0)("tarnombre")
            Return True
        End Function

        Public Sub BuscoParamTarjeta(ByVal Empresa As String, ByVal Deposito As String, ByVal IdTarjeta As Integer, ByRef dt As DataTable)
            ' dt is replaced, not filled. The aliases give ParTarId and ParTarValor as column
            ' names, and IdTarjeta is narrowed to Short.
            dt = NadDato.Consulta("SELECT partarid AS ""ParTarId"", partarvalor AS ""ParTarValor"" FROM tarjeta_parametro WHERE empresa = @p0 AND deposito = @p1 AND tarid = @p2", Empresa, Deposito, CShort(IdTarjeta))
        End Sub

        Public Function ConsultaTarjeta() As DataTable
            Return New clsTarjeta(NadDato).ConsTarjeta("", "")
        End Function

        Public Function ConsultaConcentrador() As DataTable
            ' Ordered by conid, which is the order in which ProcesarCierre closes the
            ' concentrators.
            Return NadDato.Consulta("SELECT conid AS ""ConId"", connombre AS ""ConNombre"" FROM concentrador ORDER BY conid")
        End Function

        ''' <summary>Keeps a read for the register and returns its id.</summary>
        Public Function GrabarCajaLectura(ByVal Banda As String) As Integer
            ' Stored under the base's Empresa and Caja, not its Deposito. RETURNING hands back the
            ' new row's id for LeerRegistroBanda.
            Return NadDato.Escalar("INSERT INTO caja_lectura (empresa, caja, banda) VALUES (@p0, @p1, @p2) RETURNING id", cLibBase.Empresa, cLibBase.Caja, Banda)
        End Function

        Public Function LeerRegistroBanda(ByVal Id As Integer) As String
            Return Fto.CNullStr(NadDato.Escalar("SELECT banda FROM caja_lectura WHERE id = @p0", Id))
        End Function

#End Region

#Region "Transacciones"

        Public Function ProcesarTarjeta(ByVal drMen As DataRow) As Boolean
            ' Exchanges first and journals afterwards. Whether a row is written depends on the
            ' Transaccion and IdTarjetaOFF that drMen holds once the reply is copied in, not on
            ' approval.
            cLibBase.Intercambio(drMen)
            GrabarTransaccion(drMen)
            Return drMen("Aprobado")
        End Function

        Public Function ProcesarTALink(ByVal drMen As DataRow) As Boolean
            ' TALink follows the same path as any card operation.
            Return ProcesarTarjeta(drMen)
        End Function

        ''' <summary>Sends the confirmation of offline transaction IdTarjetaOFF with NroDocumento.</summary>
        Public Function ConfirmarTarjeta(ByVal drMen As DataRow) As Boolean
            cLibBase.Intercambio(drMen)
            ' Only an approved reply updates the journal, and every row with that empresa and
            ' idtarjetaoff is marked confirmed.
            If drMen("Aprobado") Then
                NadDato.Ejecutar("UPDATE transaccion SET confirmada = true, nrodocumento = @p0, transaccion = @p1, autorizacion = @p2, ticket = @p3, lote = @p4 WHERE empresa = @p5 AND idtarjetaoff = @p6",
                                 drMen("NroDocumento"), drMen("Transaccion"), drMen("Autorizacion"), drMen("Ticket"), drMen("Lote"), drMen("Empresa"), drMen("IdTarjetaOFF"))
            End If
            Return drMen("Aprobado")
        End Function

        ''' <summary>Journals a reply that carries a transaction or an offline number: the card number masked, never tracks or CVV.</summary>
        Private Sub GrabarTransaccion(ByVal drMen As DataRow)
            ' With Transaccion 0 and IdTarjetaOFF 0, nothing is written. Either value at 1 or more
            ' is enough.
            If drMen("Transaccion") < 1 AndAlso drMen("IdTarjetaOFF") < 1 Then Exit Sub
            ' The argument order must match @p0 through @p20. The card number is masked by
            ' MascaraNroTarjeta before it is stored.
            NadDato.Ejecutar("INSERT INTO transaccion (empresa, deposito, caja, fecha, hora, operacion, modo, moneda, monto, puntos, idconcentrador, idtarjeta, tarjeta, nrotarjeta, titular, autorizacion, transaccion, idtarjetaoff, ticket, lote, rrn) " &
                             "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20)",
                             drMen("Empresa"), drMen("Deposito"), drMen("Caja"), drMen("Fecha"), drMen("Hora"), drMen("Operacion"), drMen("Modo"), drMen("Moneda"), drMen("Monto"), drMen("Puntos"),
                             drMen("IDConcentrador"), drMen("IdTarjeta"), drMen("Tarjeta"), MascaraNroTarjeta(Fto.CNullStr(drMen("NroTarjeta"))), Fto.CNullStr(drMen("Titular")), drMen("Autorizacion"),
                             drMen("Transaccion"), drMen("IdTarjetaOFF"), drMen("Ticket"), drMen("Lote"), drMen("RRN"))
        End Sub

        Public Function ConsultaTransaccionId(ByVal Empresa As String, ByVal Transaccion As Integer, ByVal TransPend As Integer) As DataRow
            ' With Transaccion above 0 the match is on transaccion; otherwise it is on
            ' idtarjetaoff = TransPend. (0, 57) finds the latest row with offline id 57. Returns
            ' Nothing when no row matches.
            Return PrimeraFila(NadDato.Consulta("SELECT * FROM transaccion WHERE empresa = @p0 AND ((@p1 > 0 AND transaccion = @p1) OR (@p1 < 1 AND idtarjetaoff = @p2)) ORDER BY id DESC LIMIT 1", Empresa, Transaccion, TransPend))
        End Function

        Public Function ConsultaTransaccion(ByVal Empresa As String, ByVal Caja As String, ByVal NroDocumento As String, ByVal TipoOperacion As String) As DataRow
            ' Latest matching row by id, or Nothing.
            Return PrimeraFila(NadDato.Consulta("SELECT * FROM transaccion WHERE empresa = @p0 AND caja = @p1 AND nrodocumento = @p2 AND operacion = @p3 ORDER BY id DESC LIMIT 1", Empresa, Caja, NroDocumento, TipoOperacion))
        End Function

        Private Shared Function PrimeraFila(ByVal dt As DataTable) As DataRow
            If dt.Rows.Count = 0 Then Return Nothing
            Return dt.Rows(0)
        End Function

#End Region

#Region "Cierre"

        ''' <summary>
        ''' Closes the open lot of IDConcentrador (0: every concentrator). drMen ends with the last
        ''' answer and its Lote; True when every close was approved.
        ''' </summary>
        Public Function ProcesarCierre(ByVal drMen As DataRow) As Boolean
            ' Becomes False only when a close is refused, so a call that matches no concentrator
            ' returns True.
            Dim bRetorna As Boolean = True
            ' 0 closes every concentrator; any other value closes only the one with that ConId.
            Dim nPedido As Short = drMen("IDConcentrador")
            Dim sEmpresa As String = drMen("Empresa"), sCaja As String = drMen("Caja")
            ' The three totals groups, by position: 0 is A and C (accrual and redemption), 1 is D
            ' and G (returns), 2 is E and F (voids). Operations V and L count in none.
            Dim sGrupos() As String = {"'A','C'", "'D','G'", "'E','F'"}
            ' Shared by the SELECT and the UPDATE so the rows that are counted are the rows that
            ' get closed. Offline-only rows with transaccion below 1 are excluded.
            Const ABIERTAS As String = " WHERE empresa = @p0 AND caja = @p1 AND idconcentrador = @p2 AND transaccion > 0 AND NOT cerrada"

            For Each drCon As DataRow In ConsultaConcentrador.Rows
                If nPedido <> 0 AndAlso nPedido <> drCon("ConId") Then Continue For
                Dim nCon As Short = drCon("ConId"), sCon As String = drCon("ConNombre")
                Dim dtTra As DataTable = NadDato.Consulta("SELECT * FROM transaccion" & ABIERTAS, sEmpresa, sCaja, nCon)
                For i As Integer = 1 To dtTra.Rows.Count
                    RaiseEvent ProcesoTransaccion(sEmpresa, sCaja, sCon, dtTra.Rows(i - 1)("operacion"), i, dtTra.Rows.Count, "N6", "Procesando Transaccion " & i & " de " & dtTra.Rows.Count)
                Next
                RaiseEvent ProcesoTransaccion(sEmpresa, sCaja, sCon, "T", dtTra.Rows.Count, dtTra.Rows.Count, "N7", "Enviando Cierre")

                ' drMen is reused for each concentrator, so Operacion, IDConcentrador and Lote are
                ' reset before every exchange. After the exchange Lote holds the reply's lot.
                drMen("Operacion") = "T"
                drMen("IDConcentrador") = nCon
                drMen("Lote") = 0
                cLibBase.Intercambio(drMen)
                ' A refused close leaves the transactions open and writes no close row. No voucher
                ' is printed, and the loop moves on to the next concentrator.
                If Not drMen("Aprobado") Then
                    bRetorna = False
                    Continue For
                End If

                ' @p3 comes after the three parameters of ABIERTAS, matching the argument order.
                NadDato.Ejecutar("UPDATE transaccion SET cerrada = true, lote = @p3" & ABIERTAS, sEmpresa, sCaja, nCon, drMen("Lote"))
                Dim oMonedas As New List(Of Short)
                ' The distinct currencies found among this concentrator's open transactions.
                For Each drMon As DataRow In dtTra.DefaultView.ToTable(True, "moneda").Rows
                    oMonedas.Add(drMon("moneda"))
                Next
                ' With no open transactions, one close row is still written, in Pesos with zero
                ' totals.
                If oMonedas.Count = 0 Then oMonedas.Add(TAPunto.TIPO_MONEDA.Pesos)
                For Each nMoneda As Short In oMonedas
                    Dim nTot(2) As Integer, nMonto(2) As Decimal
                    For j As Integer = 0 To 2
                        Dim sFiltro As String = "moneda = " & nMoneda & " AND operacion IN (" & sGrupos(j) & ")"
                        ' For currency 1 with rows A 100, C 50 and D 20: group 0 gives 2 and 150,
                        ' group 1 gives 1 and 20, group 2 gives 0. Sum over no rows yields DBNull,
                        ' which passes through Fto.CTDec.
                        nTot(j) = dtTra.Compute("Count(id)", sFiltro)
                        nMonto(j) = Fto.CTDec(dtTra.Compute("Sum(monto)", sFiltro))
                    Next
                    ' One cierre row per currency, each with the lot and the response text from
                    ' the gateway's reply.
                    NadDato.Ejecutar("INSERT INTO cierre (empresa, deposito, caja, idconcentrador, moneda, lote, totcompra, montcompra, totdevolucion, montdevolucion, totanulacion, montanulacion, respuesta) " &
                                     "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12)",
                                     sEmpresa, drMen("Deposito"), sCaja, nCon, nMoneda, drMen("Lote"), nTot(0), nMonto(0), nTot(1), nMonto(1), nTot(2), nMonto(2), drMen("Respuesta"))
                    RaiseEvent ProcesoCierre(sEmpresa, sCaja, sCon, "T", nTot(0), nTot(1), nTot(2), nMonto(0), nMonto(1), nMonto(2), drMen("CodRespuesta"), drMen("Respuesta"))
                Next
                ' Runs after every currency's row is inserted, because ReImprimirTicket prints the
                ' rows of the highest lot for this concentrator.
                If cLibBase.Imprime Then ReImprimirTicket("T", nCon)
            Next

            Return bRetorna
        End Function

#End Region

#Region "Impresion"

        ''' <summary>
        ''' Voucher titles by operation letter. An unknown letter leaves the title empty.
        ''' </summary>
        Private Shared ReadOnly Operaciones As New Dictionary(Of String, String) From {
            {"V", "CONSULTA DE PUNTOS"}, {"A", "ACREDITACION DE PUNTOS"}, {"C", "CANJE DE PUNTOS"},
            {"D", "DEVOLUCION ACREDITACION"}, {"E", "ANULACION ACREDITACION"}, {"F", "ANULACION CANJE"},
            {"G", "DEVOLUCION CANJE"}, {"L", "TALINK"}}

        Private Function Encabezado() As String
            Return cLibBase.Comercio & vbCrLf & "RUC: " & cLibBase.RUC & vbCrLf & cLibBase.DirTel & vbCrLf & New String("-"c, 40) & vbCrLf
        End Function

        ''' <summary>
        ''' Dolares prints "u$s"; any other currency prints "$u".
        ''' </summary>
        Private Shared Function Simbolo(ByVal Moneda As Object) As String
            Return If(CShort(Moneda) = TAPunto.TIPO_MONEDA.Dolares, "u$s", "$u")
        End Function

        ''' <summary>Lays out a voucher from a journal row or a reply row.</summary>
        Public Sub ImprimirTicket(ByVal dr As DataRow)
            Dim sOperacion As String = ""
            Operaciones.TryGetValue(Fto.CNullStr(dr("Operacion")), sOperacion)
            ' Modo "F" marks the voucher as offline.
            Imprimir(Encabezado() & sOperacion & If(Fto.CNullStr(dr("Modo")) = "F", " (OFF LINE)", "") & vbCrLf &
                     "Fecha: " & Format(dr("Fecha"), "dd/MM/yyyy") & "  Hora: " & Fto.CNullStr(dr("Hora")) & vbCrLf &
                     "Tarjeta: " & Fto.CNullStr(dr("Tarjeta")) & vbCrLf &
                     "Nro: " & MascaraNroTarjeta(Fto.CNullStr(dr("NroTarjeta"))) & vbCrLf &
                     "Titular: " & Fto.CNullStr(dr("Titular")) & vbCrLf &
                     "Monto: " & Simbolo(dr("Moneda")) & " " & Fto.CNumFto(dr("Monto"), 2) & vbCrLf &
                     "Puntos: " & Fto.CNumFto(dr("Puntos"), 2) & vbCrLf &
                     "Autorizacion: " & Fto.CNullStr(dr("Autorizacion")) & vbCrLf &
                     "Transaccion: " & dr("Transaccion") & "  Ticket: " & dr("Ticket") & "  Lote: " & dr("Lote") & vbCrLf)
        End Sub

        ''' <summary>"T" reprints concentrator ConId's last close; another letter the register's last transaction of that operation.</summary>
        Public Function ReImprimirTicket(ByVal Tipo As String, ByVal ConId As Integer) As Boolean
            If Tipo <> "T" Then
                ' The register's latest transaction of operation Tipo. Returns False without
                ' printing when there is none.
                Dim dr As DataRow = PrimeraFila(NadDato.Consulta("SELECT * FROM transaccion WHERE empresa = @p0 AND caja = @p1 AND operacion = @p2 ORDER BY id DESC LIMIT 1", cLibBase.Empresa, cLibBase.Caja, Tipo))
                If IsNothing(dr) Then Return False
                ImprimirTicket(dr)
                Return True
            End If
            ' Prints every currency row of the concentrator's highest lot, ordered by currency.
            ' Returns False when the concentrator has no close rows.
            Return ImprimirCierres(NadDato.Consulta("SELECT c.*, n.connombre FROM cierre c JOIN concentrador n ON n.conid = c.idconcentrador WHERE c.empresa = @p0 AND c.caja = @p1 AND c.idconcentrador = @p2 " &
                                                    "AND c.lote = (SELECT max(lote) FROM cierre WHERE empresa = @p0 AND caja = @p1 AND idconcentrador = @p2) ORDER BY c.moneda", cLibBase.Empresa, cLibBase.Caja, CShort(ConId)))
        End Function

        ''' <summary>Prints lot Lote's close for the card's concentrator in that currency.</summary>
        Public Function ImprimirCierre(ByVal Empresa As String, ByVal Deposito As String, ByVal Caja As String, ByVal IdTarjeta As Short, ByVal Moneda As Short, ByVal Lote As Integer) As Boolean
            ' The card is joined to its concentrator to find the close. A lot with no matching row
            ' prints nothing and returns False.
            Return ImprimirCierres(NadDato.Consulta("SELECT c.*, n.connombre FROM cierre c JOIN concentrador n ON n.conid = c.idconcentrador JOIN tarjeta t ON t.conid = c.idconcentrador " &
                                                    "WHERE c.empresa = @p0 AND c.deposito = @p1 AND c.caja = @p2 AND t.tarid = @p3 AND c.moneda = @p4 AND c.lote = @p5", Empresa, Deposito, Caja, IdTarjeta, Moneda, Lote))
        End Function

        Private Function ImprimirCierres(ByVal dt As DataTable) As Boolean
            ' One voucher per close row. The result tells whether any voucher was produced.
            For Each dr As DataRow In dt.Rows
                Imprimir(Encabezado() & "CIERRE DE LOTE" & vbCrLf &
                         "Fecha: " & Format(dr("fecha"), "dd/MM/yyyy HH:mm:ss") & vbCrLf &
                         "Tarjeta: " & dr("connombre") & vbCrLf &
                         "Caja: " & dr("caja") & "  Lote: " & dr("lote") & "  Moneda: " & Simbolo(dr("moneda")) & vbCrLf &
                         "Compras: " & dr("totcompra") & "  " & Fto.CNumFto(dr("montcompra"), 2) & vbCrLf &
                         "Devoluciones: " & dr("totdevolucion") & "  " & Fto.CNumFto(dr("montdevolucion"), 2) & vbCrLf &
                         "Anulaciones: " & dr("totanulacion") & "  " & Fto.CNumFto(dr("montanulacion"), 2) & vbCrLf &
                         dr("respuesta") & vbCrLf)
            Next
            Return dt.Rows.Count > 0
        End Function

        ''' <summary>
        ''' Adds the text to TextoImpresion and, when the destination is the printer, prints Copias
        ''' copies on the configured printer.
        ''' </summary>
        Private Sub Imprimir(ByVal Texto As String)
            ' The text is added even when nothing is printed, so TextoImpresion collects every
            ' voucher until the caller clears it.
            TextoImpresion &= Texto & vbCrLf
            ' Only the Impresora destination reaches a physical printer.
            If cLibBase.TipoImpDestino <> TAPunto.TIPO_IMP_DESTINO.Impresora Then Exit Sub
            ' Copias of 0 or less still prints one copy.
            For i As Integer = 1 To Math.Max(cLibBase.Copias, 1S)
                Select Case cLibBase.TipoImpresora
                    Case TAPunto.TIPO_IMPRESORA.Windows
                        Using oDoc As New PrintDocument
                            oDoc.PrinterSettings.PrinterName = cLibBase.NombreImpresora
                            ' The whole text is drawn at the top-left corner of a single page,
                            ' since HasMorePages is never set.
                            AddHandler oDoc.PrintPage, Sub(s, e) e.Graphics.DrawString(Texto, New Font("Courier New", 8), Brushes.Black, 0, 0)
                            oDoc.Print()
                        End Using
                    Case TAPunto.TIPO_IMPRESORA.Serial
                        ' PuertoSerial 1 gives "COM1". The port is opened and closed for each
                        ' copy, and three line feeds follow the text.
                        Using oPuerto As New SerialPort("COM" & cLibBase.PuertoSerial)
                            oPuerto.Open()
                            oPuerto.Write(Texto & vbLf & vbLf & vbLf)
                        End Using
                    Case TAPunto.TIPO_IMPRESORA.Paralela
                        ' Appends to the LPT1 device name, in ASCII, once per copy.
                        File.AppendAllText("LPT1", Texto & vbLf & vbLf & vbLf, Encoding.ASCII)
                End Select
            Next
        End Sub

#End Region

    End Class

End Namespace
