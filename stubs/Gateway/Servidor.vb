' Stands in for the points gateway server: it answers each request row of cTAPISOTXTNad (its
' DataSet written as XML with its schema, framed with BinaryWriter.Write(String)) with the same row
' filled in, keeping for its run the cards' balances, each concentrator's open lot with its
' transactions, and the offline transactions waiting for confirmation. A query (V) answers the
' balance in Puntos and in TextoAdicional; a return or annulment (D, G, E, F) reverses NroDocOriginal
' of the same card and answers as the annulment (E, F) while the original is in its open lot, else
' as the return (D, G).

Public Class Servidor

    Private Class Transaccion
        Public Numero As Integer
        Public NroTarjeta As String
        Public Operacion As String
        Public Monto As Decimal
        Public Puntos As Decimal
        Public Concentrador As Short
        Public Lote As Integer
        Public Reversada As Boolean
    End Class

    Private Class Pendiente
        Public Operacion As String
        Public NroTarjeta As String
        Public Monto As Decimal
        Public Puntos As Decimal
        Public NroDocOriginal As String
        Public Concentrador As Short
    End Class

    Private ReadOnly nPuertoPedido As Integer
    Private ReadOnly lInalcanzables As New List(Of Short)
    Private oEscucha As TcpListener
    Private ReadOnly lClientes As New List(Of TcpClient)

    ' What the server keeps during its run, shared by the clients' threads under oBloqueo.
    Private ReadOnly oBloqueo As New Object
    Private ReadOnly dSaldos As New Dictionary(Of String, Decimal)
    Private ReadOnly dLotes As New Dictionary(Of Short, Integer)
    Private ReadOnly lTransacciones As New List(Of Transaccion)
    Private ReadOnly dPendientes As New Dictionary(Of Integer, Pendiente)
    Private nUltTransaccion As Integer
    Private nUltTicket As Integer
    Private nUltPendiente As Integer

    Public Sub New(ByVal Puerto As Integer, ByVal ParamArray Inalcanzables() As Short)
        nPuertoPedido = Puerto
        lInalcanzables.AddRange(Inalcanzables)
    End Sub

    ''' <summary>The port listened on, known after Iniciar.</summary>
    Public ReadOnly Property Puerto As Integer
        Get
            Return CType(oEscucha.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>Starts listening on 127.0.0.1 and returns at once (port 0: an ephemeral one).</summary>
    Public Sub Iniciar()
        oEscucha = New TcpListener(IPAddress.Loopback, nPuertoPedido)
        oEscucha.Start()
        Dim Hilo As New Thread(AddressOf Aceptar)
        Hilo.IsBackground = True
        Hilo.Start()
    End Sub

    ''' <summary>Stops listening and closes the clients' links.</summary>
    Public Sub Detener()
        oEscucha.Stop()
        SyncLock lClientes
            For Each Cli As TcpClient In lClientes
                Cli.Close()
            Next
            lClientes.Clear()
        End SyncLock
    End Sub

    Private Sub Aceptar()
        Try
            While True
                Dim Cli As TcpClient = oEscucha.AcceptTcpClient()
                SyncLock lClientes
                    lClientes.Add(Cli)
                End SyncLock
                Dim Hilo As New Thread(AddressOf Atender)
                Hilo.IsBackground = True
                Hilo.Start(Cli)
            End While
        Catch ex As Exception
            ' Detener closed the listener.
        End Try
    End Sub

    ''' <summary>Answers one client's requests, one at a time, until it closes the link.</summary>
    Private Sub Atender(ByVal Cliente As Object)
        Dim Cli As TcpClient = CType(Cliente, TcpClient)
        Try
            Dim Flujo As NetworkStream = Cli.GetStream
            Dim Lector As New BinaryReader(Flujo, Text.Encoding.UTF8)
            Dim Escritor As New BinaryWriter(Flujo, Text.Encoding.UTF8)
            While True
                Dim ds As New DataSet
                ds.ReadXml(New StringReader(Lector.ReadString), XmlReadMode.ReadSchema)
                SyncLock oBloqueo
                    Responder(ds.Tables("TAPunto").Rows(0))
                End SyncLock
                Dim sw As New StringWriter
                ds.WriteXml(sw, XmlWriteMode.WriteSchema)
                Escritor.Write(sw.ToString)
                Escritor.Flush()
            End While
        Catch ex As Exception
            ' The client closed the link.
        Finally
            Cli.Close()
        End Try
    End Sub

    ''' <summary>Fills the reply into the request's own row.</summary>
    Private Sub Responder(ByVal dr As DataRow)
        dr("Fecha") = Now
        dr("Hora") = Format(Now, "HH:mm:ss")
        dr("IdTerminal") = "T" & CStr(dr("Caja"))
        ' TALink sends its local number here; other requests leave it blank.
        If CStr(dr("CodComercio")) = "" Then dr("CodComercio") = "C" & CStr(dr("Empresa"))

        If CInt(dr("IdTarjetaOFF")) > 0 Then
            Confirmar(dr, CInt(dr("IdTarjetaOFF")))
            Return
        End If

        Dim sOpe As String = CStr(dr("Operacion"))
        Dim bInalcanzable As Boolean = lInalcanzables.Contains(CShort(dr("IDConcentrador")))
        Select Case sOpe
            Case "V", "A", "C", "D", "G", "E", "F"
                If Vencida(CStr(dr("Vencimiento"))) Then
                    Rechazar(dr, "54", "Tarjeta Vencida")
                ElseIf sOpe = "V" AndAlso bInalcanzable Then
                    Rechazar(dr, "91", "Concentrador No Disponible")
                ElseIf sOpe <> "V" AndAlso (bInalcanzable OrElse CStr(dr("Modo")) = "F") Then
                    DejarPendiente(dr)
                Else
                    Procesar(dr)
                End If
            Case "T"
                Cerrar(dr)
            Case "L"
                If CDec(dr("Monto")) > 0 Then
                    Registrar(dr, "L", 0)
                Else
                    Rechazar(dr, "13", "Monto Invalido")
                End If
            Case Else
                Rechazar(dr, "12", "Operacion Invalida")
        End Select
    End Sub

    ''' <summary>V, A, C, D, G, E and F done online (also the confirmation of an offline one).</summary>
    Private Sub Procesar(ByVal dr As DataRow)
        Dim sOpe As String = CStr(dr("Operacion"))
        Dim sTarjeta As String = CStr(dr("NroTarjeta"))
        Dim nMonto As Decimal = CDec(dr("Monto"))
        Dim nSaldo As Decimal = 0
        Dim nPuntos As Decimal
        dSaldos.TryGetValue(sTarjeta, nSaldo)

        Select Case sOpe
            Case "V"
                dr("Puntos") = nSaldo
                dr("TextoAdicional") = "Saldo: " & CStr(nSaldo) & " Puntos"
                Aprobar(dr, "Aprobada")
            Case "A"
                nPuntos = Math.Floor(nMonto / 10)
                dSaldos(sTarjeta) = nSaldo + nPuntos
                dr("MontoAcred") = nMonto
                Registrar(dr, "A", nPuntos)
            Case "C"
                nPuntos = CDec(dr("Puntos"))
                If nPuntos <= 0 Then nPuntos = Math.Floor(nMonto)
                If nPuntos > nSaldo Then
                    Rechazar(dr, "51", "Saldo Insuficiente")
                    Return
                End If
                dSaldos(sTarjeta) = nSaldo - nPuntos
                Registrar(dr, "C", nPuntos)
            Case "D", "G", "E", "F"
                ' The original must be an accrual (D, E) or redemption (G, F) of the same card.
                Dim bAcred As Boolean = (sOpe = "D" OrElse sOpe = "E")
                Dim nNro As Integer = CInt(Val(CStr(dr("NroDocOriginal"))))
                Dim Ori As Transaccion = lTransacciones.Find(Function(t) t.Numero = nNro)
                If Ori Is Nothing OrElse Ori.NroTarjeta <> sTarjeta OrElse Ori.Operacion <> If(bAcred, "A", "C") Then
                    Rechazar(dr, "25", "Transaccion Original Inexistente")
                ElseIf Ori.Reversada Then
                    Rechazar(dr, "94", "Transaccion Original Ya Revertida")
                Else
                    Ori.Reversada = True
                    dSaldos(sTarjeta) = nSaldo + If(bAcred, -Ori.Puntos, Ori.Puntos)
                    dr("Monto") = Ori.Monto
                    ' Still in its open lot the reversal is the annulment (E, F), else the return (D, G).
                    If Ori.Lote = LoteAbierto(Ori.Concentrador) Then sOpe = If(bAcred, "E", "F") Else sOpe = If(bAcred, "D", "G")
                    Registrar(dr, sOpe, Ori.Puntos)
                End If
        End Select
    End Sub

    ''' <summary>Approves offline: the request waits, under a new number, for its confirmation.</summary>
    Private Sub DejarPendiente(ByVal dr As DataRow)
        nUltPendiente += 1
        dPendientes(nUltPendiente) = New Pendiente With {
            .Operacion = CStr(dr("Operacion")), .NroTarjeta = CStr(dr("NroTarjeta")),
            .Monto = CDec(dr("Monto")), .Puntos = CDec(dr("Puntos")),
            .NroDocOriginal = CStr(dr("NroDocOriginal")), .Concentrador = CShort(dr("IDConcentrador"))}
        dr("Modo") = "F"
        dr("IdTarjetaOFF") = nUltPendiente
        dr("Transaccion") = 0
        Aprobar(dr, "Aprobada Fuera de Linea")
    End Sub

    ''' <summary>Confirms a waiting offline request: it is done now as it was asked.</summary>
    Private Sub Confirmar(ByVal dr As DataRow, ByVal Numero As Integer)
        Dim Pen As Pendiente = Nothing
        If Not dPendientes.TryGetValue(Numero, Pen) Then
            Rechazar(dr, "25", "Transaccion Pendiente Inexistente")
            Return
        End If
        dPendientes.Remove(Numero)
        dr("Operacion") = Pen.Operacion
        dr("NroTarjeta") = Pen.NroTarjeta
        dr("Monto") = Pen.Monto
        dr("Puntos") = Pen.Puntos
        dr("NroDocOriginal") = Pen.NroDocOriginal
        dr("IDConcentrador") = Pen.Concentrador
        Procesar(dr)
    End Sub

    ''' <summary>Closes the open lot of IDConcentrador (0: of every concentrator seen).</summary>
    Private Sub Cerrar(ByVal dr As DataRow)
        Dim nCon As Short = CShort(dr("IDConcentrador"))
        Dim nLote As Integer = 0
        If lInalcanzables.Contains(nCon) Then
            Rechazar(dr, "91", "Concentrador No Disponible")
            Return
        End If
        If nCon <> 0 Then LoteAbierto(nCon)
        For Each nId As Short In New List(Of Short)(dLotes.Keys)
            If nCon = nId OrElse (nCon = 0 AndAlso Not lInalcanzables.Contains(nId)) Then
                nLote = Math.Max(nLote, dLotes(nId))
                dLotes(nId) += 1
            End If
        Next
        dr("Lote") = nLote
        Aprobar(dr, "Lote Cerrado")
    End Sub

    ''' <summary>Records an approved transaction in its concentrator's open lot.</summary>
    Private Sub Registrar(ByVal dr As DataRow, ByVal Operacion As String, ByVal Puntos As Decimal)
        Dim nCon As Short = CShort(dr("IDConcentrador"))
        nUltTransaccion += 1
        nUltTicket += 1
        lTransacciones.Add(New Transaccion With {
            .Numero = nUltTransaccion, .NroTarjeta = CStr(dr("NroTarjeta")), .Operacion = Operacion,
            .Monto = CDec(dr("Monto")), .Puntos = Puntos, .Concentrador = nCon, .Lote = LoteAbierto(nCon)})
        dr("Operacion") = Operacion
        dr("Puntos") = Puntos
        dr("Transaccion") = nUltTransaccion
        dr("Autorizacion") = Format(nUltTransaccion Mod 1000000, "000000")
        dr("RRN") = Format(Now, "yyMMdd") & Format(nUltTransaccion Mod 1000000, "000000")
        dr("Ticket") = nUltTicket
        dr("Lote") = LoteAbierto(nCon)
        Aprobar(dr, "Aprobada")
    End Sub

    Private Function LoteAbierto(ByVal Concentrador As Short) As Integer
        If Not dLotes.ContainsKey(Concentrador) Then dLotes(Concentrador) = 1
        Return dLotes(Concentrador)
    End Function

    ''' <summary>True when the end of the month MMYY is before today (blank: never).</summary>
    Private Function Vencida(ByVal MMYY As String) As Boolean
        If Trim(MMYY) = "" Then Return False
        Dim nMes As Integer = CInt(Val(Left(MMYY, 2)))
        If nMes < 1 OrElse nMes > 12 Then Return True
        Return New Date(2000 + CInt(Val(Mid(MMYY, 3, 2))), nMes, 1).AddMonths(1) <= Today
    End Function

    Private Sub Aprobar(ByVal dr As DataRow, ByVal Respuesta As String)
        dr("Aprobado") = True
        dr("CodRespuesta") = "00"
        dr("Respuesta") = Respuesta
    End Sub

    Private Sub Rechazar(ByVal dr As DataRow, ByVal CodRespuesta As String, ByVal Respuesta As String)
        dr("Aprobado") = False
        dr("CodRespuesta") = CodRespuesta
        dr("Respuesta") = Respuesta
    End Sub

End Class
