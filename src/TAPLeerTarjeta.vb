Imports TAPuntoLCliente
Imports TAPuntoLCliente.TAPLibPunto
Imports PinPad
Imports PinPad.cTagID
Imports PinPad.cCMDPinPad
Imports TAPISOTXTNad.cTAPISOTXTNad

Class TAPLeerTarjeta
    Private NadISO As New TAPISOTXTNad.cTAPISOTXTNad

    Private cLibPunto As TAPLibPunto
    Private oTagID As PinPad.cTagID

    'DATOS QUE SE ALMACENAN DEL PARAMETRO
    Private pParTarjeta As TAPunto.TParamTarjeta

    'DATOS DEL LECTOR DE TARJETAS
    Private bLecturaBanda As Boolean
    ''' <summary>
    ''' Raw input exactly as TrackTarjeta received it, before any character substitution; it
    ''' survives LimpiarBanda while bPerBanda is True.
    ''' </summary>
    Private sBandaTarjeta As String
    Private nBandaTarjetaId As Integer
    Private sTrackI As String
    Private sTrackII As String
    Private sNroTarjeta As String
    Private sVencimiento As String
    Private sTitular As String
    ''' <summary>
    ''' When True, LimpiarBanda keeps sBandaTarjeta, nBandaTarjetaId and bLecturaBanda and clears
    ''' only the parsed fields.
    ''' </summary>
    Private bPerBanda As Boolean

    Public Property ParTarjeta As TAPunto.TParamTarjeta
        Get
            Return pParTarjeta
        End Get
        Set(ByVal value As TAPunto.TParamTarjeta)
            pParTarjeta = value
        End Set
    End Property

    Public Property TagID As PinPad.cTagID
        Get
            Return oTagID
        End Get
        Set(ByVal value As PinPad.cTagID)
            oTagID = value
        End Set
    End Property

    Public Property PerBanda As Boolean
        Get
            Return bPerBanda
        End Get
        Set(ByVal value As Boolean)
            bPerBanda = value
        End Set
    End Property

    Public Property LecturaBanda As Boolean
        Get
            Return bLecturaBanda    'bPerBanda==(True) y bLecturaBanda==(False) >> IDENTIFICO QUE PINPAD NO DEVUELVE BANDA
        End Get
        Set(ByVal value As Boolean)
            bLecturaBanda = value
        End Set
    End Property

    Public Property TrackI As String
        Get
            Return sTrackI
        End Get
        Set(ByVal value As String)
            sTrackI = value
        End Set
    End Property

    Public Property TrackII As String
        Get
            Return sTrackII
        End Get
        Set(ByVal value As String)
            sTrackII = value
        End Set
    End Property

    Public Property NroTarjeta As String
        Get
            Return sNroTarjeta
        End Get
        Set(ByVal value As String)
            sNroTarjeta = value
        End Set
    End Property

    Public Property Vencimiento As String
        Get
            Return sVencimiento
        End Get
        Set(ByVal value As String)
            sVencimiento = value
        End Set
    End Property

    Public Property Titular As String
        Get
            Return sTitular
        End Get
        Set(ByVal value As String)
            sTitular = value
        End Set
    End Property

    Public Property BandaTarjeta As String
        Get
            Return sBandaTarjeta
        End Get
        Set(ByVal value As String)
            sBandaTarjeta = value
        End Set
    End Property

    Public Property BandaTarjetaId As Integer
        Get
            Return nBandaTarjetaId
        End Get
        Set(ByVal value As Integer)
            Try
                nBandaTarjetaId = value
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' bPerBanda is cleared before LimpiarBanda so the raw band data is wiped too, and the new
    ''' oTagID makes LecturaCHIP False until a new chip read.
    ''' </summary>
    Public Sub IniciarLeerTarjeta()
        bPerBanda = False
        oTagID = New cTagID
        LimpiarParTarjeta()
        LimpiarBanda()
    End Sub

    ''' <summary>
    ''' Returns True when a Track II holding digits or "=" was recovered; on failure all parsed
    ''' fields are cleared and SError is set. One exception: a non-PIN-pad read without a usable
    ''' carriage return shows a message box and returns False with SError empty.
    ''' </summary>
    Public Function TrackTarjeta(ByVal Banda As String, ByVal PPad As Boolean, ByRef SError As String) As Boolean
        Dim s As String
        Dim i As Integer
        Dim k As Integer, m As Integer, n As Integer, nFin As Integer
        Dim c As String, cc As String
        Dim e As String
        Dim t As String
        Dim bValida As Boolean
        Dim ex As Exception

        LimpiarBanda()

        bValida = False
        SError = ""
        s = ""
        n = 0

        Try
            ' Rebuilds Banda character by character from the copy in e; c is the previous original
            ' character, so the accented-vowel rules apply only right after a digit, e.g. "5Á"
            ' becomes "5^A".
            e = Banda
            Banda = ""
            For i = 1 To Len(e)
                c = If(i > 1, Mid(e, i - 1, 1), " ")
                s = Mid(e, i, 1)
                Select Case UCase(s)
                    Case "&"
                        s = "^"
                    Case "¡", "¿"
                        s = "="
                    Case "_"
                        s = "?"
                    Case "Ä", "Å", "Ã", "Á", "Â", "À"
                        If IsNumeric(c) Then s = "^A"
                    Case "É", "Ê", "Ë", "È"
                        If IsNumeric(c) Then s = "^E"
                    Case "Í", "Î", "Ï", "Ì"
                        If IsNumeric(c) Then s = "^I"
                    Case "Ô", "Ò", "Õ", "Ö"
                        If IsNumeric(c) Then s = "^O"
                    Case "Ü", "Ú", "Û", "Ù"
                        If IsNumeric(c) Then s = "^U"
                End Select
                Banda &= s
            Next

            Banda = Replace(Banda, "'", " ")

            ' IndexOf is zero-based here, so i is also the count of characters before the carriage
            ' return. A read over 40 characters is accepted only if text follows the CR; a read of
            ' 40 or fewer only if the CR is its last character.
            i = Banda.IndexOf(Chr(13))
            If i > -1 AndAlso (Len(Banda) > 40 And i < Len(Banda) - 1 Or Len(Banda) < 41 And i = Len(Banda) - 1) Then
                sTrackI = Mid(Banda, 1, i)
                Banda = Mid(Banda, i + 2)
                If Banda.Length > 10 Then
                    sTrackII = Banda.Replace(vbCr, "")
                Else
                    sTrackII = sTrackI
                    sTrackI = ""
                End If
                ' A Track II not starting with a digit loses one character at each end, and so
                ' does a non-empty Track I, e.g. ";4111=2512?" becomes "4111=2512".
                If Not IsNumeric(Mid(sTrackII, 1, 1)) Then
                    sTrackII = Mid(sTrackII, 2, Len(sTrackII) - 2)
                    If sTrackI <> "" Then sTrackI = Mid(sTrackI, 2, Len(sTrackI) - 2)
                End If
            Else
                ' Exit Try skips both the validation below and the Catch, so bValida stays False
                ' and SError stays empty.
                If PPad = False Then
                    MsgBox("Comunicarse con Soporte Ejemplo, Lector sin Enter configurado", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Lectura de Tarjeta")
                    Exit Try
                Else
                    ' PIN-pad path: tracks are found by scanning for digits instead of by the CR;
                    ' reads of 20 characters or fewer go straight to the Catch.
                    Banda = Replace(Banda, Chr(13), "")
                    If Len(Banda) > 20 Then
                        i = 1
                        For k = 1 To Len(Banda)
                            If IsNumeric(Mid(Banda, k, 1)) Then
                                i = k : Exit For
                            End If
                        Next
                        If i > 1 Then
                            If InStr(1, "%B", UCase(Mid(Banda, i - 1, 1)), vbBinaryCompare) > 0 Then
                                If UCase(Mid(Banda, i - 1, 1)) = "B" Then sTrackI = "B"
                                ' Copies the card number (digits and blanks) and stops at the
                                ' first other character, kept in s as the field separator; i then
                                ' points just past it.
                                For k = i To Len(Banda)
                                    If IsNumeric(Mid(Banda, k, 1)) Or Trim(Mid(Banda, k, 1)) = "" Then
                                        sTrackI = sTrackI & Mid(Banda, k, 1)
                                    Else
                                        s = Mid(Banda, k, 1)
                                        i = k + 1
                                        Exit For
                                    End If
                                Next
                                t = Trim(Replace(sTrackI, " ", ""))
                                If Mid(sTrackI, 1, 1) = "B" Then t = Mid(t, 2)
                                n = Len(t)
                                If i < Len(Banda) Then
                                    sTrackI = sTrackI & "^"
                                    For k = i To Len(Banda)
                                        If Mid(Banda, k, 1) <> s Then
                                            sTrackI = sTrackI & Mid(Banda, k, 1)
                                        Else
                                            sTrackI = sTrackI & "^"
                                            i = k + 1
                                            Exit For
                                        End If
                                    Next
                                    Banda = Mid(Banda, i)
                                Else
                                    sTrackI = ""
                                End If
                            End If
                        End If

                        ' Finds the last digit and discards everything after it; a read whose only
                        ' digit is in position 1, or that has none, is rejected.
                        i = 1
                        For k = Len(Banda) To 1 Step -1
                            If IsNumeric(Mid(Banda, k, 1)) Then
                                i = k : Exit For
                            End If
                        Next
                        If i > 1 Then
                            Banda = Mid(Banda, 1, i)
                            i = 1 : m = 0
                            For k = Len(Banda) To 1 Step -1
                                If IsNumeric(Mid(Banda, k, 1)) Then
                                    sTrackII = Mid(Banda, k, 1) & sTrackII
                                    m = m + 1
                                Else
                                    i = i + 1
                                    If i > 2 Then
                                        i = k : Exit For
                                    Else
                                        sTrackII = "=" & sTrackII
                                        m = 0
                                    End If
                                End If
                                If i = 2 And n > 0 And m = n Then i = k : Exit For
                            Next
                            Banda = Mid(Banda, 1, i - 1)
                        Else
                            Throw New Exception()
                        End If

                        If n > 0 Then
                            i = Len(Banda)
                            For k = Len(Banda) To 1 Step -1
                                If IsNumeric(Mid(Banda, k, 1)) Then Exit For
                                i = i - 1
                                If k = Len(Banda) - 1 Then Exit For
                            Next
                            sTrackI = UCase(sTrackI & Mid(Banda, 1, i))
                        Else
                            sTrackI = ""
                        End If
                    Else
                        Throw New Exception()
                    End If
                End If
            End If

            If sTrackII = "" Then Throw New Exception()
            cc = ""
            For k = 1 To Len(sTrackII)
                c = Mid(sTrackII, k, 1)
                If (Asc(c) >= 48 And Asc(c) <= 57) Or c = "=" Then cc = cc & c
            Next
            sTrackII = Left(cc, 37)
            If Trim(sTrackII) = "" Then Throw New Exception()
            sTrackI = Left(sTrackI, 76)
            If Trim(sTrackI) <> "" Then
                i = InStr(1, sTrackI, "^")
                nFin = InStrRev(sTrackI, "^")
                If i > 0 And nFin > 0 And nFin > i Then
                    For k = i + 1 To nFin - 1
                        If Mid(sTrackI, k, 1) = "^" Then sTrackI = Mid(sTrackI, 1, k - 1) & " " & Mid(sTrackI, k + 1)
                    Next
                Else
                    sTrackI = ""
                End If
            End If
            ' BandaTarjeta receives the raw read e, not the normalized text.
            sBandaTarjeta = e
            bValida = True
        Catch ex
            LimpiarBanda()
            SError = "ERROR - Lectura de Banda Incorrecta"
        End Try

        TrackTarjeta = bValida

    End Function

    ''' <summary>
    ''' Card number is the Track II text before "=", and expiry is rebuilt as MMYY from the YYMM
    ''' after it, e.g. "4111=2512..." gives "4111" and "1225", the form ValidaFechaTarjeta checks. A
    ''' Track II without "=" clears everything and returns False; empty tracks just leave the fields
    ''' blank and return True.
    ''' </summary>
    Public Function DatoTarjeta(ByRef SError As String) As Boolean
        Dim j As Integer, i As Integer
        Dim bValida As Boolean

        sNroTarjeta = ""
        sVencimiento = ""
        sTitular = ""
        bValida = False

        Try
            If sTrackII <> "" Then
                i = InStr(1, sTrackII, "=")
                If i > 0 Then
                    sNroTarjeta = Mid(sTrackII, 1, i - 1)
                    sVencimiento = Mid(sTrackII, i + 3, 2) & Mid(sTrackII, i + 1, 2)
                Else
                    Throw New ApplicationException("")
                End If
            End If
            If sTrackI <> "" Then
                i = InStr(1, sTrackI, "^")                               'PRIMER SEPARADOR     ^
                If i > 0 Then
                    j = InStrRev(sTrackI, "^")                           'ULTIMO SEPARADOR     ^
                    If j > i Then
                        ' Holder is the trimmed text between the first and last "^"; with fewer
                        ' than two separators it stays empty.
                        sTitular = Trim(Mid(sTrackI, i + 1, j - i - 1))
                    End If
                End If
            End If
            bValida = True
        Catch ex As Exception
            LimpiarBanda()
            SError = "ERROR - Lectura de Banda Incorrecta"
        End Try

        DatoTarjeta = bValida

    End Function

    ''' <summary>
    ''' Returns True only when the library finds the card by number. The structure is reset first,
    ''' so a failed lookup leaves the defaults of LimpiarParTarjeta, and the parameter query uses
    ''' whatever IdTarjeta pParTarjeta holds after the card lookup.
    ''' </summary>
    Public Function BuscoTarjeta(ByVal NroTarjeta As String, ByVal IdEmpresa As String, ByVal IdLocal As String) As Boolean
        Dim dtt As DataTable
        Dim bBusco As Boolean = False

        LimpiarParTarjeta()

        If cLibPunto.BuscoTarjeta(NroTarjeta, pParTarjeta.IDConcentrador, pParTarjeta.IdTarjeta, pParTarjeta.Nombre) Then
            cLibPunto.BuscoParamTarjeta(IdEmpresa, IdLocal, pParTarjeta.IdTarjeta, dtt)
            CargarEstructuraParam(pParTarjeta, dtt)
            bBusco = True
        End If

        Return bBusco
    End Function

    ''' <summary>
    ''' Maps parameter IDs 22 to 43 onto the flags, a missing ID reading as False. Control, IngPIN,
    ''' CodAutorizNro and TipoTarjeta are not set here and keep the values pParTar already had.
    ''' </summary>
    Public Sub CargarEstructuraParam(ByRef pParTar As TAPunto.TParamTarjeta, ByVal dTParTar As DataTable)
        With pParTar
            .Consulta = HabilitarParametro(22, dTParTar)
            .ConsCI = HabilitarParametro(23, dTParTar)
            .ConsCVC = HabilitarParametro(24, dTParTar)
            .ConsIngManual = HabilitarParametro(25, dTParTar)

            .Acreditar = HabilitarParametro(26, dTParTar)
            .AcredAnulacion = HabilitarParametro(27, dTParTar)
            .AcredDevolucion = HabilitarParametro(28, dTParTar)
            .AcredCI = HabilitarParametro(29, dTParTar)
            .AcredCVC = HabilitarParametro(30, dTParTar)
            .AcredIngManual = HabilitarParametro(31, dTParTar)
            .AcredOFF = HabilitarParametro(32, dTParTar)
            .AcredImprimir = HabilitarParametro(33, dTParTar)
            .AcredDatosFac = HabilitarParametro(34, dTParTar)
            .AcredDatosUsu = HabilitarParametro(35, dTParTar)

            .Canje = HabilitarParametro(36, dTParTar)
            .CanjeAnulacion = HabilitarParametro(37, dTParTar)
            .CanjeDevolcion = HabilitarParametro(38, dTParTar)
            .CanjeCI = HabilitarParametro(39, dTParTar)
            .CanjeCVC = HabilitarParametro(40, dTParTar)
            .CanjeIngManual = HabilitarParametro(41, dTParTar)
            .CanjeOFF = HabilitarParametro(42, dTParTar)
            .CanjeImprimir = HabilitarParametro(43, dTParTar)
        End With
    End Sub

    ''' <summary>
    ''' Filters the table's DefaultView to one parameter ID and converts the first match's
    ''' ParTarValor with CBool. The filter remains after returning, so the default view is left
    ''' showing only the last ID asked for.
    ''' </summary>
    Public Function HabilitarParametro(ByVal ParId As Integer, ByVal dtTarParam As DataTable) As Boolean
        dtTarParam.DefaultView.RowFilter = "ParTarId = " & ParId
        If dtTarParam.DefaultView.Count > 0 Then
            Return CBool(dtTarParam.DefaultView(0).Item("ParTarValor"))
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns Vence unchanged, or an empty string when it is Nothing or blank.
    ''' </summary>
    Public Function TrackFechaTarjeta(ByVal IdTarjeta As Short, ByVal Vence As String) As String
        Dim sVence As String = ""

        If IsNothing(Vence) = True Or Trim(Vence) = "" Then
        Else
            sVence = Vence
        End If
        TrackFechaTarjeta = sVence
    End Function

    ''' <summary>
    ''' Expects Vence as four digits MMYY with a month from 01 to 12; the year is not checked.
    ''' "1225" passes, "1325" fails on the month and "125" on the length, and SError gets the
    ''' message of the first failed check.
    ''' </summary>
    Public Function ValidaFechaTarjeta(ByVal IDConcentrador As Integer, _
                                       ByVal Vence As Object, _
                                       Optional ByRef SError As String = "") As Boolean
        Dim nMes As Byte, bValida As Boolean

        bValida = False
        If IsNothing(Vence) = True Or Trim(Vence) = "" Then
            SError = "Falta Especificar Fecha de Vencimiento de la Tarjeta"
        ElseIf Len(Vence) <> 4 Or Not IsNumeric(Vence) Then
            SError = "Mal Especificada Fecha de Vencimiento de la Tarjeta"
        Else
            nMes = Val(Left(Vence, 2))
            If nMes < 1 Or nMes > 12 Then
                SError = "Mal Especificado Mes de Vencimiento de la Tarjeta"
            Else
                bValida = True
            End If
        End If
        ValidaFechaTarjeta = bValida
    End Function

    ''' <summary>
    ''' Every flag starts False except CodAutorizNro, which starts True, and TipoTarjeta starts at
    ''' 1.
    ''' </summary>
    Sub LimpiarParTarjeta()
        With pParTarjeta
            .IdTarjeta = 0
            .IDConcentrador = 0
            .Nombre = ""

            .Consulta = False
            .ConsCI = False
            .ConsCVC = False
            .ConsIngManual = False

            .Acreditar = False
            .AcredAnulacion = False
            .AcredDevolucion = False
            .AcredCI = False
            .AcredCVC = False
            .AcredIngManual = False
            .AcredOFF = False
            .AcredImprimir = False
            .AcredDatosFac = False
            .AcredDatosUsu = False

            .Canje = False
            .CanjeAnulacion = False
            .CanjeDevolcion = False
            .CanjeCI = False
            .CanjeCVC = False
            .CanjeIngManual = False
            .CanjeOFF = False
            .CanjeImprimir = False

            .Control = False
            .IngPIN = False
            .CodAutorizNro = True

            .TipoTarjeta = 1
        End With
    End Sub

    ''' <summary>
    ''' Raw band data, its ID and LecturaBanda survive while bPerBanda is True; tracks and card
    ''' fields are always cleared.
    ''' </summary>
    Sub LimpiarBanda()
        If Not bPerBanda Then
            bLecturaBanda = False
            nBandaTarjetaId = 0
            sBandaTarjeta = ""
        End If
        sTrackI = ""
        sTrackII = ""
        sTitular = ""
        sVencimiento = ""
        sNroTarjeta = ""
    End Sub

    Public Sub LiberarTarjetaCHIP()
        Dim oPP As PinPad.cPinPadXPI
        Try
            ' The pad is contacted only after a chip read, and replacing oTagID makes LecturaCHIP
            ' False afterwards. An exception from the pad is swallowed; the card data is cleared
            ' all the same.
            If Not IsNothing(oTagID) Then
                If oTagID.LecturaCHIP = True Then
                    oPP = New PinPad.cPinPadXPI
                    oPP.Puerto = cLibPunto.PPPuerto
                    oPP.LiberarTARJETA()
                    oPP = Nothing
                    oTagID = New cTagID
                End If
            End If
        Catch ex As Exception
        Finally
            LimpiarBanda()
        End Try
    End Sub

    ''' <summary>
    ''' For a chip read, passes the host answer in drMen to the card: an approved answer copies the
    ''' response and authorization codes into oTagID and sends it to the pad, and a pad failure
    ''' turns the row into a rejection carrying the pad's message. Any exception also marks the row
    ''' rejected. The result is Aprobado combined with the pad result; for non-chip reads it is just
    ''' Aprobado.
    ''' </summary>
    Public Function ProcesarRespuestaCHIP(ByVal drMen As DataRow) As Boolean
        Dim bProcesado As Boolean, bResultado As Boolean
        Dim oPP As PinPad.cPinPadXPI
        Try
            bResultado = True
            If LecturaCHIP() = True Then
                oPP = New PinPad.cPinPadXPI
                oPP.Puerto = cLibPunto.PPPuerto

                If CBool(drMen("Aprobado")) Then
                    oTagID.HostProcess = cTagID.TIPO_HOSTPROCESS.PROCESS_FRONT_END
                    oTagID.AuthorizationResponseCode = CStr(drMen("CodRespuesta"))
                    oTagID.AuthorizationCode = CStr(drMen("Autorizacion"))
                    bResultado = oPP.RespuestaCHIP(oTagID)
                    If bResultado = False Then
                        drMen("Aprobado") = False
                        drMen("Respuesta") = oPP.MsgError
                    End If
                Else                                                    '<< PARA CUANDO QUIERO SIMULAR UN ERROR EN MANDAR LOS DATOS EN EL CHIP >>
                    oPP.LiberarTARJETA()                                    '<< PARA QUE NO QUEDE EN PEDIR DATOS EN EL PINPAD Y PUEDO HACER LA FINALIZACION >>
                End If
            End If
        Catch ex As Exception
            drMen("Aprobado") = False
            drMen("Respuesta") = "ERROR al Actualizar CHIP - " & Err.Description
        Finally
            oPP = Nothing
            ' A fresh cTagID makes later LecturaCHIP calls False, so a second call does not
            ' contact the pad again.
            If LecturaCHIP() = True Then oTagID = New cTagID
            bProcesado = drMen("Aprobado") And bResultado
        End Try
        Return bProcesado
    End Function

    ''' <summary>
    ''' False when no tag object exists or reading its flag throws.
    ''' </summary>
    Public Function LecturaCHIP() As Boolean
        Dim bEsCHIP As Boolean = False
        Try
            If Not IsNothing(oTagID) Then bEsCHIP = oTagID.LecturaCHIP
        Catch ex As Exception
        End Try
        Return bEsCHIP
    End Function

    ''' <summary>
    ''' This object supplies the card and parameter lookups and the PIN-pad port, so BuscoTarjeta
    ''' and both chip methods depend on it.
    ''' </summary>
    Public Sub New(ByRef oLibPunto As TAPLibPunto)
        cLibPunto = oLibPunto
    End Sub

End Class
