' Drives the points-card terminal form: reading a card, setting which inputs are enabled and
' sending a transaction or a batch close through cLibPunto. A card read starts when the amount box
' gets focus while the amount is locked, or when Enter is pressed in it. ProcesarLeerTarjeta then
' takes stripe data from frmLeeTarjeta or from a stored stripe, checks the card and enables the
' fields its parameters require. cmdProcesar_Click validates, fills a message row from
' NadISO.CrearEstructura, locks the input groups and calls ProcesarCierre or ProcesarTarjeta, then
' restores the groups and passes the row to CargarRespuesta or starts a new entry. State is shared
' through cTAPunto, cLeerTarjeta and the flags bLeerTarjeta and bLimpioCuadro.
Imports Nad2010WinControl
Imports Nad2010
Imports Nad2010Dato
Imports TAPuntoLCliente
Imports PinPad
Imports TAPuntoMCliente
Imports TAPISOTXTNad.cTAPISOTXTNad

Partial Public Class frmTAPunto
    Inherits System.Windows.Forms.Form

#Region "Lectura de Tarjeta"
    ''' <summary>
    ''' With no stripe text, a modal frmLeeTarjeta supplies the result code, the stripe and the PPad
    ''' flag. Stripe text "F1" means manual entry, and any other text is treated as a swiped stripe.
    ''' The result code then selects between clearing the form, switching to manual entry or parsing
    ''' the stripe. Any other code falls through with no action. Every exception is shown and the
    ''' card fields are reset, but the amount is kept.
    ''' </summary>
    Private Sub ProcesarLeerTarjeta(Optional ByVal BandaTarjeta As String = "")
        Dim Mensaje As String
        Dim vProceso As String
        Dim fLT As New frmLeeTarjeta
        Dim lPPad As Boolean = False
        Dim ErrorLectura As String

        Try
            If BandaTarjeta.Trim = "" Then
                ' A balance query sends amount 0 in pesos to the reader. Otherwise the amount comes
                ' from txtMonto, in pesos when that option is checked and in dollars otherwise.
                If Not optConsulta.Checked Then
                    fLT.Monto = CTDec(txtMonto.Text)
                    If optPesos.Checked Then
                        fLT.Moneda = TAPunto.TIPO_MONEDA.Pesos
                    Else
                        fLT.Moneda = TAPunto.TIPO_MONEDA.Dolares
                    End If
                Else
                    fLT.Monto = 0
                    fLT.Moneda = TAPunto.TIPO_MONEDA.Pesos
                End If
                fLT.QLee = frmLeeTarjeta.Tipo_Leer.Tarjeta
                fLT.CargarLib(cLibPunto, cLeerTarjeta)
                fLT.ShowDialog(Me)

                ' Proceso is upper-cased so that the Select below matches "ESCAPE", "F1" and
                ' "BANDA" whatever their case.
                vProceso = fLT.Proceso.ToUpper
                Mensaje = fLT.Banda
                lPPad = fLT.PPad
                ' The dialog values are copied into locals before Dispose, because the form is not
                ' used after this point.
                fLT.Dispose()
            Else
                Mensaje = BandaTarjeta
                ' "F1" from a stored stripe is a request for manual entry, not card data, so
                ' Mensaje is emptied and is not parsed as a track.
                If BandaTarjeta = "F1" Then
                    vProceso = "F1"
                    Mensaje = ""
                Else
                    vProceso = "BANDA"
                End If
            End If

            Select Case vProceso
                Case "ESCAPE"
                    LimpiarCuadros(False)
                Case "F1"
                    ' F1 puts the form into manual mode, so HabilitarIngresoTarjeta(False) still
                    ' enables the holder, number and expiry boxes, because cTAPunto.Manual is
                    ' True.
                    cTAPunto.Manual = True
                    cTAPunto.ModoLectura = TAPunto.TIPO_MODOLECTURA.LecMANUAL
                    LimpiarDatosTarjeta()
                    HabilitarIngresoTarjeta(False)
                    txtTitular.Focus()
                Case "BANDA"
                    cTAPunto.Manual = False
                    cTAPunto.ModoLectura = TAPunto.TIPO_MODOLECTURA.LecBANDA
                    ' Terminal type 9 takes its tracks from cLeerTarjeta.TagID instead of parsing
                    ' Mensaje. An empty Track II is raised as "ReIntente" and shown through the
                    ' Catch.
                    If cLibPunto.TipoTerminal = 9 Then
                        cLeerTarjeta.TrackI = cLeerTarjeta.TagID.TrackI
                        cLeerTarjeta.TrackII = cLeerTarjeta.TagID.TrackII
                        If cLeerTarjeta.TrackII = "" Then
                            ErrorLectura = "ReIntente"
                            Throw New System.SystemException(ErrorLectura)
                        End If
                    ElseIf Not cLeerTarjeta.TrackTarjeta(Mensaje, lPPad, ErrorLectura) Then
                        If Not ErrorLectura.Trim = "" Then
                            Throw New System.SystemException(ErrorLectura)
                        Else
                            Exit Sub
                        End If
                    End If

                    ' DatoTarjeta extracts the card data, and BuscoTarjeta must then find the card
                    ' number for the current company and deposit. A card unknown there is rejected
                    ' as "TARJETA NO VALIDA".
                    If cLeerTarjeta.DatoTarjeta(ErrorLectura) Then
                        If Not cLeerTarjeta.BuscoTarjeta(cLeerTarjeta.NroTarjeta, cLibBase.Empresa, cLibBase.Deposito) Then
                            Throw New System.SystemException("TARJETA NO VALIDA")
                        End If

                        ' The expiry is rewritten through TrackFechaTarjeta for this card id
                        ' before it is shown or sent.
                        cLeerTarjeta.Vencimiento = cLeerTarjeta.TrackFechaTarjeta(cLeerTarjeta.ParTarjeta.IdTarjeta, cLeerTarjeta.Vencimiento)

                        ' After a good swipe the entry boxes are disabled, because Manual is now
                        ' False. The control and CVC/CI boxes are then enabled only as ParTarjeta
                        ' asks.
                        HabilitarIngresoTarjeta(False)
                        HabilitarControlTarjeta(False)
                        HabilitarParamTarjeta()
                        txtTitular.Text = cLeerTarjeta.Titular
                        ' Cards that need a control code keep their number and expiry off the
                        ' screen. Other cards show the number masked by MascaraNroTarjeta.
                        If Not cLeerTarjeta.ParTarjeta.Control Then
                            txtNroTarjeta.Text = cLibPunto.MascaraNroTarjeta(cLeerTarjeta.NroTarjeta)
                            txtVencimiento.Text = cLeerTarjeta.Vencimiento
                        End If
                        PosicionIngresoTarjeta()
                    Else
                        Throw New System.SystemException(ErrorLectura)
                    End If
            End Select
        Catch ex As Exception
            ' GetBaseException shows the innermost message. For a failed Track II on a type 9
            ' terminal that is "ReIntente".
            MsgBox("ERROR al Leer Tarjeta - " & ex.GetBaseException.Message, vbCritical, Me.ProductName)
            LimpiarCuadros(False)
            ' A balance query is restarted through its option handler. Any other operation returns
            ' focus to the amount for another attempt.
            If optConsulta.Checked Then
                optConsulta_Click(Nothing, Nothing)
            Else
                txtMonto.Focus()
            End If
        End Try
    End Sub
#End Region

#Region "Iniciar"
    ''' <summary>
    ''' Nueva = True also resets the amount and operation. In component mode they come back from
    ''' cTAPunto; standalone, the amount becomes zero and the original document is cleared. Every
    ''' call clears the invoice and user CI, sets payment form index 0, re-arms bLeerTarjeta and
    ''' wipes the card data.
    ''' </summary>
    Sub LimpiarCuadros(Optional ByVal Nueva As Boolean = True)
        HabilitarIngresoTarjeta()
        HabilitarControlTarjeta()
        If Nueva Then
            If cTAPunto.Componente Then
                txtMonto.Text = CNumFto(cTAPunto.Monto, 2)
                Select Case cTAPunto.Operacion
                    Case TAPunto.TIPO_OPERACION.ConsultaTarjeta : optConsulta.Checked = True
                    Case TAPunto.TIPO_OPERACION.AcreditarPunto : optAcreditar.Checked = True
                    Case TAPunto.TIPO_OPERACION.DevAcreditarPunto : optDevAcreditar.Checked = True
                    Case TAPunto.TIPO_OPERACION.CanjePunto : optCanjePto.Checked = True
                    Case TAPunto.TIPO_OPERACION.DevCanjePunto : optDevCanjePto.Checked = True
                    Case TAPunto.TIPO_OPERACION.Cierre : optCierre.Checked = True
                End Select
            Else
                txtMonto.Text = CNumFto(0, 2)
                txtDocOrg.Text = ""
            End If
            bLimpioCuadro = True
        End If

        txtCiUsu.Text = ""
        txtNroFactura.Text = ""

        ' These run after HabilitarIngresoTarjeta() has enabled txtTitular, so the holder, CVC and
        ' CI boxes end up disabled until a card read enables them.
        txtTitular.Enabled = False
        txtCVC.Enabled = False
        txtCI.Enabled = False
        ' Re-arming this flag lets the next focus on txtMonto start a card read when the amount is
        ' locked.
        bLeerTarjeta = True

        cmbFormaDePago.SelectedIndex = 0
        LimpiarDatosTarjeta()
    End Sub

    Private Sub HabilitarIngresoTarjeta(Optional ByVal Inicio As Boolean = True)
        ' With Inicio True every box is enabled. With False, number and expiry open only in manual
        ' mode, and the holder also opens when cTAPunto.Titular is empty, so a swiped card without
        ' a name can still be typed in.
        txtTitular.Enabled = cTAPunto.Manual Or Inicio Or (cTAPunto.Titular = "")
        txtNroTarjeta.Enabled = cTAPunto.Manual Or Inicio
        txtVencimiento.Enabled = cTAPunto.Manual Or Inicio
    End Sub

    Private Sub HabilitarControlTarjeta(Optional ByVal Inicio As Boolean = True)
        ' The control box opens only for a swiped card whose parameters require control, or at
        ' start.
        txtControl.Enabled = (cLeerTarjeta.ParTarjeta.Control And Not cTAPunto.Manual) Or Inicio
        ' Accrual operations use the Acred flags and redemption operations use the Canje flags.
        ' For a balance query or close neither branch runs, so txtCVC and txtCI keep their
        ' previous state.
        If optAcreditar.Checked Or optDevAcreditar.Checked Then
            txtCVC.Enabled = cLeerTarjeta.ParTarjeta.AcredCVC Or Inicio
            txtCI.Enabled = cLeerTarjeta.ParTarjeta.AcredCI Or Inicio
        ElseIf optCanjePto.Checked Or optDevCanjePto.Checked Then
            txtCVC.Enabled = cLeerTarjeta.ParTarjeta.CanjeCVC Or Inicio
            txtCI.Enabled = cLeerTarjeta.ParTarjeta.CanjeCI Or Inicio
        End If
    End Sub

    Private Sub LimpiarDatosTarjeta()
        ' The reader is re-initialised only when no stripe reading is pending in
        ' cLeerTarjeta.LecturaBanda. Mode is forced back to manual, so HabilitarIngresoTarjeta
        ' opens the entry boxes until a swipe changes it.
        If Not cLeerTarjeta.LecturaBanda Then
            cLeerTarjeta.IniciarLeerTarjeta()
        End If
        cTAPunto.ModoLectura = TAPunto.TIPO_MODOLECTURA.LecMANUAL
        cTAPunto.Manual = True
        cTAPunto.NroTarjeta = ""
        cTAPunto.Vencimiento = ""
        cTAPunto.Titular = ""

        txtTitular.Text = ""
        txtNroTarjeta.Text = ""
        txtControl.Text = ""
        txtCVC.Text = ""
        txtVencimiento.Text = ""
        txtCI.Text = ""
    End Sub

    ''' <summary>
    ''' Focus goes to the first field still needing input. Manual mode or a missing holder name goes
    ''' to the holder, a control card goes to the control box, then the next enabled field follows,
    ''' with cmdProcesar last.
    ''' </summary>
    Private Sub PosicionIngresoTarjeta()
        If cTAPunto.Manual Then
            txtTitular.Focus()
        ElseIf txtTitular.Text.Trim = "" Then
            txtTitular.Focus()
        ElseIf cLeerTarjeta.ParTarjeta.Control Then
            txtControl.Focus()
        ElseIf txtVencimiento.Enabled Then
            txtVencimiento.Focus()
        ElseIf txtCVC.Enabled Then
            txtCVC.Focus()
        ElseIf txtCI.Enabled Then
            txtCI.Focus()
        ElseIf cmbFormaDePago.Enabled Then
            cmbFormaDePago.Focus()
        ElseIf (txtNroFactura.Visible And txtNroFactura.Enabled) Then
            txtNroFactura.Focus()
        ElseIf (txtCiUsu.Visible And txtCiUsu.Enabled) Then
            txtCiUsu.Focus()
        ElseIf (txtDocOrg.Visible And txtDocOrg.Enabled) Then
            txtDocOrg.Focus()
        Else
            cmdProcesar.Focus()
        End If
    End Sub
#End Region

#Region "Lib Base"
    Delegate Sub SetTextCallback(ByVal [text] As String)
    ''' <summary>
    ''' Handles cLibBase.EstadoConexion. Liberar detaches it. Failures while showing the text fall
    ''' back to the closed-connection state.
    ''' </summary>
    Private Sub EstadoConexion(ByVal Estado As String)
        Try
            SetText(Estado)
        Catch ex As Exception
            SetCxCerrada()
        End Try
    End Sub

    Private Sub SetEstadoConexion(ByVal Estado As String)
        ' Only the exact text "Conexión Establecida" turns the label green. Any other status,
        ' including a changed spelling, shows red.
        If Estado = "Conexión Establecida" Then
            lblConexion.ForeColor = Color.DarkGreen
        Else
            lblConexion.ForeColor = Color.DarkRed
        End If
        lblConexion.Text = Estado
    End Sub

    ''' <summary>
    ''' Errors are swallowed here because this is the last fallback of EstadoConexion and SetText,
    ''' and nothing remains to report to.
    ''' </summary>
    Private Sub SetCxCerrada()
        Try
            SetEstadoConexion("Conexión Cerrada")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Status events can arrive on a thread other than the UI thread. When InvokeRequired, the sub
    ''' calls itself again through Invoke on the form's thread, and that call reaches
    ''' SetEstadoConexion.
    ''' </summary>
    Private Sub SetText(ByVal Texto As String)
        Dim objSetText As SetTextCallback
        Try
            If Me.lblConexion.InvokeRequired Then
                objSetText = New SetTextCallback(AddressOf SetText)
                Me.Invoke(objSetText, New Object() {Texto})
            Else
                SetEstadoConexion(Texto)
            End If
        Catch ex As Exception
            SetCxCerrada()
        End Try
    End Sub

    ''' <summary>
    ''' The handler is removed only when cLibBase exists and bAddHandler shows it was attached.
    ''' Clearing the flag makes a second call do nothing.
    ''' </summary>
    Public Sub Liberar()
        Try
            If Not IsNothing(cLibBase) And bAddHandler Then
                RemoveHandler cLibBase.EstadoConexion, AddressOf EstadoConexion
            End If
            bAddHandler = False
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Iniciar Control"
    Private Sub Iniciar()
        bLeerTarjeta = False

        IniciarControl()
        SetForm()
        LimpiarCuadros()

        SetCampos()
        bLeerTarjeta = True
    End Sub

    ''' <summary>
    ''' An existing TAPunto is reused, keeping its caller-supplied values. Only the approval and the
    ''' card and concentrator ids from a previous run are cleared.
    ''' </summary>
    Private Sub IniciarControl()
        If IsNothing(cTAPunto) Then
            cTAPunto = New TAPunto
        Else
            cTAPunto.Aprobado = False
            cTAPunto.IdTarjeta = 0
            cTAPunto.IdConcentrador = 0
        End If
    End Sub

    ''' <summary>
    ''' Each transaction group and its close counterpart share one position: amount and close at
    ''' (150,15), card and close data at (10,150), transaction and close info at (10,275).
    ''' </summary>
    Private Sub SetForm()
        'Configurar Formulario
        gpbMonto.Left = 150
        gpbMonto.Top = 15
        gpbCierre.Left = 150
        gpbCierre.Top = 15

        gpbDTarjeta.Left = 10
        gpbDTarjeta.Top = 150
        gpbDCierre.Left = 10
        gpbDCierre.Top = 150

        gpbITransaccion.Left = 10
        gpbITransaccion.Top = 275
        gpbICierre.Left = 10
        gpbICierre.Top = 275
    End Sub

    Private Sub SetCampos()
        txtDocOrg.Text = cTAPunto.NroDocOriginal
        txtNroFactura.Text = cTAPunto.NroFacturaSerie()
        txtCiUsu.Text = cTAPunto.UsuarioCI

        ' In component mode the currency comes from cTAPunto, and the options stay enabled only
        ' when ModificarMoneda allows a change.
        If cLibBase.Componente Then
            If cTAPunto.Moneda = TAPunto.TIPO_MONEDA.Pesos Then
                optPesos.Checked = True
            Else
                optDolares.Checked = True
            End If
            optPesos.Enabled = cTAPunto.ModificarMoneda
            optDolares.Enabled = cTAPunto.ModificarMoneda
        End If

        ' AnulCanjePunto selects the redemption-refund option. AnulAcreditarPunto selects no option here but
        ' does run the accrual-refund handler below.
        Select Case cTAPunto.Operacion
            Case TAPunto.TIPO_OPERACION.CanjePunto : optCanjePto.Checked = True
            Case TAPunto.TIPO_OPERACION.AnulCanjePunto, TAPunto.TIPO_OPERACION.DevCanjePunto : optDevCanjePto.Checked = True
            Case TAPunto.TIPO_OPERACION.ConsultaTarjeta : optConsulta.Checked = True
            Case TAPunto.TIPO_OPERACION.AcreditarPunto : optAcreditar.Checked = True
            Case TAPunto.TIPO_OPERACION.DevAcreditarPunto : optDevAcreditar.Checked = True
            Case TAPunto.TIPO_OPERACION.Cierre : optCierre.Checked = True
        End Select
        gpbOperacion.Enabled = cTAPunto.ModificarOperacion

        lblCaja.Text = cTAPunto.Caja
        lblEmpresa.Text = cTAPunto.Empresa
        txtMonto.Text = CNumFto(cTAPunto.Monto, 2)
        ' One instalment selects payment form index 0. Any other count, including 0, selects index
        ' 1.
        If cTAPunto.Cuotas = 1 Then
            cmbFormaDePago.SelectedIndex = 0
        Else
            cmbFormaDePago.SelectedIndex = 1
        End If

        ' The option handlers are called directly because setting Checked to a value it already
        ' has raises no CheckedChanged, and the layout for the operation would then not be
        ' applied.
        Select Case cTAPunto.Operacion
            Case TAPunto.TIPO_OPERACION.AcreditarPunto : optAcreditar_CheckedChanged(Nothing, Nothing)
            Case TAPunto.TIPO_OPERACION.AnulAcreditarPunto, TAPunto.TIPO_OPERACION.DevAcreditarPunto : optDevAcreditar_CheckedChanged(Nothing, Nothing)
            Case TAPunto.TIPO_OPERACION.CanjePunto : optCanjePto_CheckedChanged(Nothing, Nothing)
            Case TAPunto.TIPO_OPERACION.AnulCanjePunto, TAPunto.TIPO_OPERACION.DevCanjePunto : optDevCanjePto_CheckedChanged(Nothing, Nothing)
            Case TAPunto.TIPO_OPERACION.Cierre : optCierre_CheckedChanged(Nothing, Nothing)
        End Select

    End Sub
#End Region

#Region "Cuadros"

    ''' <summary>
    ''' With a locked amount, the card read starts as soon as the amount box gets focus. The flag is
    ''' cleared first, so refocusing after the read dialog closes does not start a second read.
    ''' </summary>
    Private Sub txtMonto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMonto.GotFocus
        If bLeerTarjeta Then
            bLeerTarjeta = False

            If Not cTAPunto.ModificarMonto Then
                If cLeerTarjeta.LecturaBanda Then
                    ProcesarLeerTarjeta(cLeerTarjeta.BandaTarjeta)
                Else
                    ProcesarLeerTarjeta()
                End If
            End If
        End If
    End Sub

    Private Sub txtMonto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMonto.KeyDown
        ' End, Home, Enter and Tab still pass when the amount is locked or a balance query is
        ' selected. Every other key is swallowed here, and the characters again in KeyPress.
        If Not cTAPunto.ModificarMonto Or optConsulta.Checked Then
            Select Case e.KeyCode
                Case Keys.End, Keys.Home, Keys.Enter, Keys.Tab
                Case Else
                    e.Handled = True
            End Select
        End If
    End Sub


#End Region

#Region "Botonera"

    Private Sub cmdNueva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNueva.Click
        If cLeerTarjeta.LecturaBanda Then Exit Sub

        LimpiarCuadros()
        If optCierre.Checked Then
            cmbTarjeta.Focus()
        Else
            txtMonto.Focus()
        End If
    End Sub


#End Region

#Region "Procesar"

    ''' <summary>
    ''' MontoTotal above zero caps the amount. For example, with a total of 100.00, an entry of 150
    ''' cancels validation and keeps focus, while 80 is reformatted to two decimals. A total of 0
    ''' means no cap.
    ''' </summary>
    Private Sub txtMonto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMonto.Validating
        If bInicio Then Exit Sub

        If cTAPunto.MontoTotal > 0 And CTDec(txtMonto.Text) > cTAPunto.MontoTotal Then
            MsgBox("Monto Ingresado Supera Monto Total Forma de Pago " & CNumFto(cTAPunto.MontoTotal, 2), vbExclamation)
            txtMonto.SelectAll()
            txtMonto.Focus()
            e.Cancel = True
        Else
            txtMonto.Text = CNumFto(txtMonto.Text, 2)
        End If
    End Sub

    Private Sub txtMonto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMonto.KeyPress
        Select Case e.KeyChar
            ' Enter on an empty box does nothing. Outside balance queries, the amount must be
            ' numeric, non-zero and within MontoTotal before the card read starts.
            Case Chr(13)
                If Not (txtMonto.Text = "") Then
                    If Not optConsulta.Checked Then
                        If Not IsNumeric(txtMonto.Text) Then
                            MsgBox("Debe Ingresar Monto de la Transaccion", vbExclamation)
                            txtMonto.Focus()
                            Exit Sub
                        End If
                        If CTDec(txtMonto.Text) = 0 Then
                            MsgBox("Debe Ingresar Monto de la Transaccion", vbExclamation)
                            txtMonto.Focus()
                            Exit Sub
                        End If

                        If cTAPunto.MontoTotal > 0 And CTDec(txtMonto.Text) > cTAPunto.MontoTotal Then
                            MsgBox("Monto Ingresado Supera Monto Total Forma de Pago " & CNumFto(cTAPunto.MontoTotal, 2), vbExclamation)
                            txtMonto.SelectAll()
                            txtMonto.Focus()
                            Exit Sub
                        End If
                    End If

                    bLimpioCuadro = False
                    txtMonto.Text = CNumFto(txtMonto.Text, 2)
                    If cLeerTarjeta.LecturaBanda Then
                        ' A pending stripe reading is passed in, so no reader dialog opens.
                        ' Otherwise frmLeeTarjeta is shown.
                        ProcesarLeerTarjeta(cLeerTarjeta.BandaTarjeta)
                    Else
                        ProcesarLeerTarjeta()
                    End If
                End If
            Case Else
                If Not cTAPunto.ModificarMonto Or optConsulta.Checked Then
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Failed validation returns before the Try, so Finally does not run and the form stays as it
    ''' is. Past that point the controls are restored and a response is always handled, on error as
    ''' well.
    ''' </summary>
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        If optCierre.Checked Then
            If Not ValidarDatosCierre() Then
                Exit Sub
            End If
        Else
            If Not ValidarDatosTransaccion() Then
                Exit Sub
            End If
        End If

        Dim mbitransaccion As Boolean
        Dim mbtarjeta As Boolean
        Dim mboperacion As Boolean
        Dim mbmonto As Boolean

        Dim bDeshabilitado As Boolean = False
        Dim drMen As DataRow
        Dim NroTarjeta As String

        Try
            bDeshabilitado = False
            ' The enabled states are saved before disabling, so Finally restores the groups
            ' exactly as they were, not simply enabled.
            mbmonto = gpbMonto.Enabled
            mboperacion = gpbOperacion.Enabled
            mbtarjeta = gpbDTarjeta.Enabled
            mbitransaccion = gpbITransaccion.Enabled

            ' Controls stay disabled while processing, and Finally restores their saved states.
            ' bDeshabilitado marks that the disabling took place.
            gpbITransaccion.Enabled = False
            gpbDTarjeta.Enabled = False
            gpbOperacion.Enabled = False
            gpbMonto.Enabled = False

            cmdProcesar.Enabled = False
            cmdCancelar.Enabled = False
            cmdNueva.Enabled = False
            bDeshabilitado = True

            ' The message row starts from NadISO.CrearEstructura. Every branch fills the company,
            ' caja, deposit, timestamp and mode "L", then adds its own fields.
            drMen = NadISO.CrearEstructura
            drMen("Empresa") = cTAPunto.Empresa
            drMen("Caja") = cTAPunto.Caja
            drMen("Deposito") = cTAPunto.Deposito
            drMen("Fecha") = Date.Now
            drMen("Hora") = Format(Date.Now, "HH:mm:ss")
            drMen("Modo") = "L"
            With NadISO
                If optCierre.Checked Then
                    lblICierre.Text = "CIERRE DE LOTE"
                    lblICierre.Text = "Procesando Cierre"

                    ' The card id is the text before the first dash of the combo entry, for
                    ' example "12-Card" gives 12. An entry with no dash makes Substring throw, and
                    ' the Catch then handles it.
                    NroTarjeta = cmbTarjeta.Text.Trim : NroTarjeta = NroTarjeta.Substring(0, NroTarjeta.IndexOf("-"))
                    drMen("IdTarjeta") = CTShort(NroTarjeta)
                    drMen("IDConcentrador") = CTShort(NroTarjeta)
                    ' A close sends operation "T" and uses the same id for both IdTarjeta and
                    ' IDConcentrador.
                    drMen("Operacion") = "T"

                    ' Handlers are attached only around the ProcesarCierre call; Finally removes them,
                    ' even when it throws.
                    AddHandler cLibPunto.ProcesoTransaccion, AddressOf ProcesoTransaccion
                    AddHandler cLibPunto.ProcesoCierre, AddressOf ProcesoCierre
                    cLibPunto.ProcesarCierre(drMen)

                    lblICierre.Text = drMen("Respuesta")
                Else
                    ' Operation codes are C redeem, A accrue, D accrual refund, G redemption
                    ' refund and V query. Only the two refunds carry the original document number,
                    ' and the others send 0.
                    drMen("NroDocOriginal") = 0

                    If optCanjePto.Checked Then
                        drMen("Operacion") = "C"
                    ElseIf optAcreditar.Checked Then
                        drMen("Operacion") = "A"
                    ElseIf optDevAcreditar.Checked Then
                        drMen("Operacion") = "D" : drMen("NroDocOriginal") = txtDocOrg.Text
                    ElseIf optDevCanjePto.Checked Then
                        drMen("Operacion") = "G" : drMen("NroDocOriginal") = txtDocOrg.Text
                    ElseIf optConsulta.Checked Then
                        drMen("Operacion") = "V"
                    End If
                    If optPesos.Checked Then drMen("Moneda") = TAPunto.TIPO_MONEDA.Pesos Else drMen("Moneda") = TAPunto.TIPO_MONEDA.Dolares
                    drMen("Monto") = Math.Round(CTDec(txtMonto.Text), 2)

                    drMen("IdTarjeta") = cLeerTarjeta.ParTarjeta.IdTarjeta
                    drMen("IDConcentrador") = cLeerTarjeta.ParTarjeta.IDConcentrador
                    drMen("Tarjeta") = cLeerTarjeta.ParTarjeta.Nombre
                    drMen("TrackI") = cLeerTarjeta.TrackI
                    drMen("TrackII") = cLeerTarjeta.TrackII
                    drMen("NroTarjeta") = cLeerTarjeta.NroTarjeta

                    drMen("Titular") = txtTitular.Text
                    drMen("Vencimiento") = txtVencimiento.Text
                    drMen("CVV") = txtCVC.Text
                    ' Dashes are removed and the result is cut to 12 characters, so "1.234.567-8"
                    ' becomes "1.234.5678".
                    drMen("CI") = Mid(Replace(txtCI.Text, "-", ""), 1, 12)
                    drMen("Plan") = 0
                    drMen("TipoPlan") = 0
                    drMen("Cuotas") = 1
                    drMen("IDTarjetaPlan") = 0
                    drMen("Manual") = IIf(cTAPunto.Manual, "1", "0")
                    drMen("NroDocumento") = ""
                    drMen("UsuCI") = Mid(Replace(txtCiUsu.Text, "-", ""), 1, 12)
                    drMen("InfAdicionalC59") = ""
                    If optAcreditar.Checked Then
                        ' The extra field is the prefix ("01" accrue, "03" accrual refund), the
                        ' invoice right-aligned in 12 spaces, the first two characters of the
                        ' payment form and the amount text zero-padded to 12. PadLeft never
                        ' shortens, so longer values make it longer.
                        drMen("InfAdicionalC59") = "01" & Me.txtNroFactura.Text.PadLeft(12, " "c) & Mid(cmbFormaDePago.Text, 1, 2) & cLibBase.DecimalTXT(CTDec(Me.txtMonto.Text), 2).PadLeft(12, "0")
                    ElseIf optDevAcreditar.Checked Then
                        drMen("InfAdicionalC59") = "03" & Me.txtNroFactura.Text.PadLeft(12, " "c) & Mid(cmbFormaDePago.Text, 1, 2) & cLibBase.DecimalTXT(CTDec(Me.txtMonto.Text), 2).PadLeft(12, "0")
                    End If
                    ' Only the first digit of the terminal type is kept, followed by "4". Type 9
                    ' gives "94".
                    drMen("TipoTerminal") = Mid(Format(Val(cLibPunto.TipoTerminal), "0"), 1, 1) & "4"
                    ' The read mode is zero-padded to two digits and cut to two characters, so a
                    ' value of 2 is sent as "02".
                    drMen("ModoLectura") = Mid(Format(Val(cTAPunto.ModoLectura), "00"), 1, 2)

                    drMen("ApNombre") = ""
                    drMen("Lote") = 0
                    drMen("MontoAcred") = 0

                    ' Only the screen is masked. drMen already holds the real values.
                    OcultarDatosTarjeta()

                    ' Because i starts at 3, the first pass raises it to 4, so the loop stops
                    ' after one ProcesarTarjeta call whatever lRet is.
                    Dim i As Short = 3
                    Dim lRet As Boolean
                    Do
                        lRet = cLibPunto.ProcesarTarjeta(drMen)
                        i += 1
                    Loop Until lRet Or (i > 3)

                    RespuestaTarjeta(drMen)

                End If
            End With
        Catch ex As Exception
            MsgBox("ERROR al Procesar Transaccion - ", vbCritical)
            ' The row is marked as failed with code "N1" only when the controls were disabled and
            ' the row exists, so CargarRespuesta in Finally receives an error response instead of
            ' a partial one.
            If bDeshabilitado AndAlso Not IsNothing(drMen) Then
                drMen("CodRespuesta") = "N1"
                drMen("Respuesta") = "ERROR al Procesar Transaccion - "
            End If
        Finally
            RemoveHandler cLibPunto.ProcesoTransaccion, AddressOf ProcesoTransaccion
            RemoveHandler cLibPunto.ProcesoCierre, AddressOf ProcesoCierre
            gpbITransaccion.Enabled = mbitransaccion
            gpbDTarjeta.Enabled = mbtarjeta
            gpbOperacion.Enabled = mboperacion
            gpbMonto.Enabled = mbmonto

            cmdProcesar.Enabled = True
            cmdCancelar.Enabled = True
            cmdNueva.Enabled = True
            ' DoEvents lets the re-enabled controls repaint and pending messages run before the
            ' follow-up action starts.
            Application.DoEvents()
            If bDeshabilitado Then
                ' In component mode the response row is handed back and the form closes through
                ' cmdCancelar_Click. Standalone, cmdNueva_Click clears the form for the next
                ' transaction.
                If cLibBase.Componente Then
                    CargarRespuesta(drMen)
                    cmdCancelar_Click(Nothing, Nothing)
                Else
                    cmdNueva_Click(Nothing, Nothing)
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only a blank card selection is rejected here. The dash-separated id is checked later, when
    ''' cmdProcesar_Click parses it.
    ''' </summary>
    Private Function ValidarDatosCierre() As Boolean
        ValidarDatosCierre = False
        If cmbTarjeta.Text.Trim = "" Then
            MsgBox(" No se ha seleccionado Tarjeta  ", vbExclamation, ProductName)
        Else
            ValidarDatosCierre = True
        End If
    End Function

#Region "LecturaTarjeta"

    ''' <summary>
    ''' CI is masked only when its box is enabled, so a disabled empty box stays empty. The expiry
    ''' is always replaced with asterisks.
    ''' </summary>
    Private Sub OcultarDatosTarjeta()
        If txtCI.Enabled Then txtCI.Text = "*******"
        txtVencimiento.Text = "****"
    End Sub

#End Region

#End Region

End Class
