' Sets up the terminal form's configuration and transaction-type screens. It takes the shared
' library objects from the caller, copies their stored settings into the controls, and writes the
' edited values back when the user saves. Picking a transaction type shows or hides group boxes
' and enables the input fields that type needs. Picking a currency converts both the typed amount
' and the running total. bInicio is set at load and cleared on the first Activated event, and
' while it is set the currency handlers only change the symbol.
Imports Nad2010Win.Funciones
Imports TAPuntoLCliente
Imports TAPuntoLCliente.TAPLibPunto
Imports Nad2010Win
Imports Nad2010Dato
Imports PinPad
Imports TAPuntoMCliente.TAPConcentrador

Partial Public Class frmTAPunto
    Inherits System.Windows.Forms.Form

#Region "Formularios de Controles"


#End Region


    ''' <summary>
    ''' Must run before the form loads, because frmTAPunto_Load reads cLibBase.VersionActual and
    ''' cTAPunto.HabConfig directly, and the handlers below use all four fields.
    ''' </summary>
    Friend Sub CargarLib(ByRef oTAPunto As TAPunto, ByRef oLibPunto As TAPLibPunto, ByRef oLibBase As TAPLibBase, ByRef oLeerTarjeta As TAPLeerTarjeta)
        cTAPunto = oTAPunto
        cLeerTarjeta = oLeerTarjeta
        cLibPunto = oLibPunto
        cLibBase = oLibBase
    End Sub

    ''' <summary>
    ''' Handles Click rather than CheckedChanged, so Load can call it directly with Nothing
    ''' arguments to set the starting layout. A query enables none of the transaction fields and
    ''' resets the amount to zero with two decimals.
    ''' </summary>
    Private Sub optConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optConsulta.Click
        If optConsulta.Checked Then
            HabilitarDatosTransaccion(False, False, False, False)
            txtMonto.Text = CNumFto(0, 2)
            gpbMonto.Visible = True
            gpbCierre.Visible = False
            gpbDTarjeta.Visible = True
            gpbDCierre.Visible = False
            lblFecha.Text = Format(Date.Now, "dd/MM/yyyy")
            gpbITransaccion.Visible = True
            gpbICierre.Visible = False

        End If
    End Sub

    Private Sub optDolares_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDolares.CheckedChanged
        If optDolares.Checked Then
            lblSimbolo.Text = "u$s"
            ' During load, CargarRegistros may check this option from the stored MonPermite.
            ' Leaving here keeps that from converting amounts before the form is active.
            If bInicio = True Then Exit Sub
            ' Convert from the current cTAPunto.Moneda before it is overwritten below; the third
            ' argument is the target currency. Both the text and MontoTotal are rounded to 2
            ' decimals.
            txtMonto.Text = CNumFto(PasoImporte(CTDec(txtMonto.Text), cTAPunto.Moneda, TAPunto.TIPO_MONEDA.Dolares, cTAPunto.TipCamDolar), 2)
            ' The total goes through the same two-decimal formatting and is parsed back, so it
            ' stays rounded the same way as the text box.
            cTAPunto.MontoTotal = CTDec(CNumFto(PasoImporte(cTAPunto.MontoTotal, cTAPunto.Moneda, TAPunto.TIPO_MONEDA.Dolares, cTAPunto.TipCamDolar), 2))
            cTAPunto.Moneda = TAPunto.TIPO_MONEDA.Dolares
            txtMonto.Focus()
        End If
    End Sub

    Private Sub optPesos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPesos.CheckedChanged
        If optPesos.Checked Then
            lblSimbolo.Text = "$u"
            ' Same load guard as the dollar handler; only the symbol changes until bInicio is
            ' cleared.
            If bInicio = True Then Exit Sub
            ' Converts from the current cTAPunto.Moneda to pesos; Moneda must be
            ' updated only after both amounts are converted.
            txtMonto.Text = CNumFto(PasoImporte(CTDec(txtMonto.Text), cTAPunto.Moneda, TAPunto.TIPO_MONEDA.Pesos, cTAPunto.TipCamDolar), 2)
            cTAPunto.MontoTotal = CTDec(CNumFto(PasoImporte(cTAPunto.MontoTotal, cTAPunto.Moneda, TAPunto.TIPO_MONEDA.Pesos, cTAPunto.TipCamDolar), 2))
            cTAPunto.Moneda = TAPunto.TIPO_MONEDA.Pesos
            txtMonto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The button is disabled while the save runs. Finally re-enables it even when validation fails
    ''' and Exit Sub leaves the Try early.
    ''' </summary>
    Private Sub cmdActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActualizar.Click
        cmdActualizar.Enabled = False
        Try
            If Not ValidarDatosConfiguracion() Then
                Exit Sub
            End If

            cLibBase.Caja = txtCaja.Text
            cLibBase.Deposito = txtDeposito.Text
            cLibBase.Empresa = txtEmpresa.Text
            cLibBase.IpDestino = txtDireccionIP.Text
            cLibBase.RutaUDL = txtRutaUDL.Text
            ' The combo index is stored as is. The Select below treats 0 as pesos only and 1 as
            ' dollars only; any other index leaves both currency options enabled.
            cLibBase.MonPermite = CShort(cmbMoneda.SelectedIndex)
            cLibBase.GuardarRegistro()

            ' Read back after GuardarRegistro so the boxes show the values the library holds after
            ' the save.
            txtCaja.Text = cLibBase.Caja
            txtDeposito.Text = cLibBase.Deposito
            txtEmpresa.Text = cLibBase.Empresa


            ' Both options are enabled first, so changing from a locked currency to a free setting
            ' unlocks them. This step is skipped entirely when running as a component.
            If cLibBase.Componente = False Then
                optPesos.Enabled = True
                optDolares.Enabled = True
                Select Case cLibBase.MonPermite
                    Case 0
                        optPesos.Checked = True
                        optPesos.Enabled = False
                        optDolares.Enabled = False
                    Case 1
                        optDolares.Checked = True
                        optPesos.Enabled = False
                        optDolares.Enabled = False
                End Select
            End If

            ' The library is released and started again so the new IP, paths and identifiers take
            ' effect. DoEvents lets queued window messages be handled between the release and the
            ' restart.
            cLibBase.LiberarTAPunto(False)
            Application.DoEvents()
            cLibBase.IniciarTAPunto()
        Catch ex As Exception
            MsgBox("ERROR al Actualizar Informacion - " & ex.GetBaseException.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            cmdActualizar.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Returns False and focuses the first empty field. The IP is checked before the database file
    ''' path, so each attempt shows at most one message. Text of only spaces counts as empty.
    ''' </summary>
    Private Function ValidarDatosConfiguracion() As Boolean
        ValidarDatosConfiguracion = False
        If Trim(txtDireccionIP.Text) = "" Then
            MsgBox("Debe Especificar Direccion Ip", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Application.ProductName)
            txtDireccionIP.Focus()
            Exit Function
        ElseIf Trim(txtRutaUDL.Text) = "" Then
            MsgBox("Debe Especificar Archivo de Conexion a Base de Datos", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Application.ProductName)
            txtRutaUDL.Focus()
            Exit Function
        End If
        ValidarDatosConfiguracion = True
    End Function

    ''' <summary>
    ''' Unlike cmdActualizar, this does not disable its button. An exception shows a message, and
    ''' GuardarRegistroImpresion is not reached if an earlier step throws.
    ''' </summary>
    Private Sub cmdActualImpre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActualImpre.Click
        Try

            cLibBase.Imprime = chkImpresion.Checked
            cLibBase.TipoImpDestino = CShort(cboDestino.SelectedIndex)
            If cLibBase.Imprime Then
                cLibBase.TipoImpresora = CShort(cboImpresora.SelectedIndex)
                ' Maps combo index to model: 0, 1 and 2 are the ESP models, and 3 or no selection
                ' (-1) become ESTANDAR. CargarRegistros applies the reverse mapping.
                Select Case cboModImpresora.SelectedIndex
                    Case 0
                        cLibBase.ModImpresora = TAPunto.MODELO_IMPRESORA.ESPUnROYO
                    Case 1
                        cLibBase.ModImpresora = TAPunto.MODELO_IMPRESORA.ESPDosROYOS
                    Case 2
                        cLibBase.ModImpresora = TAPunto.MODELO_IMPRESORA.ESPUnROYOComprimido
                    Case Else
                        cLibBase.ModImpresora = TAPunto.MODELO_IMPRESORA.ESTANDAR
                End Select


                ' A Windows printer uses its name and a serial printer its port; any other type
                ' leaves the stored name and port unchanged.
                Select Case cLibBase.TipoImpresora
                    Case TAPunto.TIPO_IMPRESORA.Windows
                        cLibBase.NombreImpresora = Fto.CNullStr(CboImpWIN.Text).Trim
                        cLibBase.PuertoSerial = 0
                    Case TAPunto.TIPO_IMPRESORA.Serial
                        cLibBase.NombreImpresora = ""
                        cLibBase.PuertoSerial = CShort(CboComm.SelectedIndex)
                End Select

                ' Index 0 means one copy; CargarRegistros subtracts 1 to restore the selection.
                cLibBase.Copias = CShort(cboCopias.SelectedIndex + 1)
            Else
                ' With printing off, fixed defaults are stored: Windows type, standard model, port
                ' 0, no name and one copy.
                cLibBase.TipoImpresora = TAPunto.TIPO_IMPRESORA.Windows
                cLibBase.ModImpresora = TAPunto.MODELO_IMPRESORA.ESTANDAR
                cLibBase.PuertoSerial = 0
                cLibBase.NombreImpresora = ""
                cLibBase.Copias = 1
            End If
            ' The business name, RUC and address/phone are saved whether or not printing is on.
            cLibBase.Comercio = txtNomComercio.Text
            cLibBase.RUC = txtRucComercio.Text
            cLibBase.DirTel = txtDirTelComercio.Text
            cLibBase.GuardarRegistroImpresion()

        Catch ex As Exception
            MsgBox("ERROR al Actualizar Informacion - " & ex.GetBaseException.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the connection-file editor modally. Only a non-blank file name replaces txtRutaUDL, so
    ''' closing it with the name empty keeps the old path. The path is not stored until
    ''' cmdActualizar is pressed.
    ''' </summary>
    Private Sub cmdConfUDL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfUDL.Click
        Dim oEdiUDL As frmCxBD
        oEdiUDL = New frmCxBD
        oEdiUDL.CargarLib(cLibBase)
        oEdiUDL.ShowDialog()
        If Not oEdiUDL.txtNomArch.Text.Trim = "" Then
            txtRutaUDL.Text = oEdiUDL.txtNomArch.Text.Trim
        End If
        oEdiUDL.Dispose()
    End Sub

    Private Sub optCierre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCierre.CheckedChanged
        If optCierre.Checked Then

            ' Cards are loaded only while the combo is empty. If CargarTarjeta found no rows, the
            ' combo stays empty and the next selection of closing tries again.
            If cmbTarjeta.Items.Count = 0 Then CargarTarjeta()

            gpbMonto.Visible = False
            gpbCierre.Visible = True
            gpbDTarjeta.Visible = False
            gpbDCierre.Visible = True

            lblFecha.Text = Format(Date.Now, "dd/MM/yyyy")
            gpbITransaccion.Visible = False

            gpbICierre.Text = " Cierre de Tarjetas "
            gpbICierre.Visible = True

            HabilitarParamTarjeta()
        End If
    End Sub

    ''' <summary>
    ''' Crediting enables payment method, invoice number and user document, but not the original
    ''' document field.
    ''' </summary>
    Private Sub optAcreditar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAcreditar.CheckedChanged
        If optAcreditar.Checked Then
            HabilitarDatosTransaccion(True, True, True, False)

            gpbMonto.Visible = True
            gpbCierre.Visible = False
            gpbDTarjeta.Visible = True
            gpbDCierre.Visible = False

            gpbITransaccion.Visible = True
            gpbICierre.Visible = False

            HabilitarParamTarjeta()

        End If

    End Sub

    Private Sub optDevAcreditar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDevAcreditar.CheckedChanged
            If optDevAcreditar.Checked Then
                ' A credit refund enables only the original document field, so the refund can
                ' refer to the earlier transaction.
                HabilitarDatosTransaccion(False, False, False, True)

                gpbMonto.Visible = True
                gpbCierre.Visible = False
                gpbDTarjeta.Visible = True
                gpbDCierre.Visible = False

                gpbITransaccion.Visible = True
                gpbICierre.Visible = False

                HabilitarParamTarjeta()
            End If

    End Sub

    Private Sub optDevCanjePto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDevCanjePto.CheckedChanged
        If optDevCanjePto.Checked Then
            ' A points-redemption refund uses the same field layout as a credit refund: only the
            ' original document is enabled.
            HabilitarDatosTransaccion(False, False, False, True)

            gpbMonto.Visible = True
            gpbCierre.Visible = False
            gpbDTarjeta.Visible = True
            gpbDCierre.Visible = False

            gpbITransaccion.Visible = True
            gpbICierre.Visible = False

            HabilitarParamTarjeta()
        End If
    End Sub

    Private Sub optCanjePto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCanjePto.CheckedChanged
        If optCanjePto.Checked Then
            ' Redeeming points enables none of the transaction fields, like a query, but keeps the
            ' card parameters active.
            HabilitarDatosTransaccion(False, False, False, False)

            gpbMonto.Visible = True
            gpbCierre.Visible = False
            gpbDTarjeta.Visible = True
            gpbDCierre.Visible = False

            gpbITransaccion.Visible = True
            gpbICierre.Visible = False

            HabilitarParamTarjeta()
        End If
    End Sub

    ''' <summary>
    ''' The parameter order differs from the statement order: bFP drives cmbFormaDePago, bNroFac
    ''' txtNroFactura, bNroDocUsu txtCiUsu and bNroDoc txtDocOrg.
    ''' </summary>
    Private Sub HabilitarDatosTransaccion(ByVal bFP As Boolean, ByVal bNroFac As Boolean, ByVal bNroDocUsu As Boolean, ByVal bNroDoc As Boolean)
        txtNroFactura.Enabled = bNroFac
        cmbFormaDePago.Enabled = bFP
        txtDocOrg.Enabled = bNroDoc
        txtCiUsu.Enabled = bNroDocUsu

    End Sub

    Public Sub CargarRegistros()
        ' Any failing assignment, such as a stored value that is out of range for a combo, is
        ' skipped and the remaining fields still load.
        On Error Resume Next
        With cLibBase
            lblEmpresa.Text = .Empresa
            lblCaja.Text = .Caja
            txtCaja.Text = .Caja
            txtDeposito.Text = .Deposito
            txtEmpresa.Text = .Empresa
            txtDireccionIP.Text = .IpDestino
            txtRutaUDL.Text = .RutaUDL
            cmbMoneda.SelectedIndex = CInt(.MonPermite)

            ' Index 0 is set first and replaced by the stored type only when printing is on.
            cboImpresora.SelectedIndex = 0
            chkImpresion.Checked = .Imprime
            If .Imprime Then
                cboDestino.SelectedIndex = .TipoImpDestino
                cboImpresora.SelectedIndex = .TipoImpresora
                Select Case .ModImpresora
                    Case TAPunto.MODELO_IMPRESORA.ESPUnROYO
                        cboModImpresora.SelectedIndex = 0
                    Case TAPunto.MODELO_IMPRESORA.ESPDosROYOS
                        cboModImpresora.SelectedIndex = 1
                    Case TAPunto.MODELO_IMPRESORA.ESPUnROYOComprimido
                        cboModImpresora.SelectedIndex = 2
                    Case Else
                        cboModImpresora.SelectedIndex = 3
                End Select
                Select Case .TipoImpresora
                    Case TAPunto.TIPO_IMPRESORA.Windows
                        CboImpWIN.SelectedText = cLibBase.NombreImpresora
                        CboComm.SelectedIndex = 0
                    Case TAPunto.TIPO_IMPRESORA.Serial
                        CboComm.SelectedIndex = CInt(.PuertoSerial)

                End Select
                ' Reverses the +1 applied when saving. For example, a stored Copias of 2 selects
                ' index 1.
                cboCopias.SelectedIndex = cLibBase.Copias - 1
            Else
                ' Defaults shown when printing is off: printer type index 2, model index 3
                ' (standard), port 0 and one copy.
                cboImpresora.SelectedIndex = 2
                cboModImpresora.SelectedIndex = 3
                CboComm.SelectedIndex = 0
                cboCopias.SelectedIndex = 0
            End If

            ' Uses the same currency lock as cmdActualizar but applies it whatever the Componente
            ' setting. It runs while bInicio is still True, so checking an option does not convert
            ' amounts.
            Select Case .MonPermite
                Case 0
                    optPesos.Checked = True
                    optPesos.Enabled = False
                    optDolares.Enabled = False
                Case 1
                    optDolares.Checked = True
                    optPesos.Enabled = False
                    optDolares.Enabled = False
            End Select

            txtNomComercio.Text = .Comercio
            txtRucComercio.Text = .RUC
            txtDirTelComercio.Text = .DirTel

        End With

    End Sub

    ''' <summary>
    ''' Fills the combo with a "000 - TODAS" entry followed by "ConId - ConNombre" for each row, and
    ''' selects the first entry. An empty table or an error shows a warning instead.
    ''' </summary>
    Private Sub CargarTarjeta()
        Dim row As DataRow
        Dim tTarjeta As DataTable
        Try
            cmbTarjeta.Items.Clear()
            tTarjeta = cLibPunto.ConsultaConcentrador
            If tTarjeta.Rows.Count > 0 Then
                cmbTarjeta.Items.Add("000 - TODAS")
                For Each row In tTarjeta.Rows
                    cmbTarjeta.Items.Add(row.Item("ConId") & " - " & row.Item("ConNombre"))
                Next
                cmbTarjeta.SelectedIndex = 0
                Exit Sub
            End If
            MsgBox(" ATENCIÓN .- No se ha podido Cargar Información de Tarjetas Definidas." & vbCrLf & _
                                            " Necesario para el Correcto Funcionamiento del Programa", MsgBoxStyle.Critical)

        Catch ex As Exception
            MsgBox(" ATENCIÓN .- No se ha podido Cargar Información de Tarjetas Definidas." & vbCrLf & _
                    "ERROR " & ex.GetBaseException.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub frmTAPunto_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The first activation ends the load phase. From then on, currency changes convert the
        ' amount and total.
        If bInicio Then
            bInicio = False
            txtMonto.Focus()
        End If
    End Sub

    Private Sub frmTAPunto_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while cmdProcesar is disabled. Otherwise Liberar runs before the form
        ' closes.
        If Not cmdProcesar.Enabled Then
            e.Cancel = True
        Else
            Call Liberar()
        End If
    End Sub

    ''' <summary>
    ''' Order matters: bInicio is set before the stored settings check the currency options, and the
    ''' starting layout is applied before Iniciar. The connection handler is attached only when
    ''' cLibBase exists, and bAddHandler records that it was attached.
    ''' </summary>
    Private Sub frmTAPunto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            bInicio = True
            CargaImpWIN()
            Call CargarRegistros()
            optConsulta_Click(Nothing, Nothing)
            Call Iniciar()
            If Not IsNothing(cLibBase) Then
                SetEstadoConexion(cLibBase.TcpEstado)
                AddHandler cLibBase.EstadoConexion, AddressOf EstadoConexion
                bAddHandler = True
            End If

            ' If this or a later step throws, the Catch shows one message and the remaining steps,
            ' such as positioning, are skipped.
            Me.Text = Me.Text & " - Version " & cLibBase.VersionActual(".") & " - .NET"

            If Not cTAPunto.HabConfig Then
                ' Without configuration rights, the second and third tabs are disabled and only
                ' the first tab can be used.
                TabTAP.TabPages(1).Enabled = False
                TabTAP.TabPages(2).Enabled = False
            End If

            If Not IsNothing(cTAPunto) Then
                If cTAPunto.Componente Then
                    ' In component mode the form opens at the position stored in cTAPunto instead
                    ' of its default location.
                    Me.Location = New Point(cTAPunto.PosicionX, cTAPunto.PosicionY)
                End If
            End If

        Catch ex As Exception
            MsgBox("ERROR al Cargar Formulario - " & ex.GetBaseException.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

End Class
