' Handles the reply side of the points-card form. RespuestaTarjeta shows a response row in a modal
' frmRespuesta and sets its buttons, while CargarRespuesta copies the same kind of row into the
' shared cTAPunto object. The rest of the file converts amounts between currencies, chooses the
' ticket printer, validates input before a transaction is sent, and handles keys on the tab
' control (Enter moves like Tab, F3 reprints a ticket). Both response methods read the same
' columns ("Operacion", "Aprobado", "Respuesta" and so on) and map the letters C, G, F, A, D, E
' and V to the same operations. All the methods work through the form's cTAPunto, cLibPunto,
' cLibBase and cLeerTarjeta objects.
Imports System.Drawing.Printing
Imports Nad2010

Imports Nad2010Windows
Imports TAPISOTXT.TAP

Imports TAPuntoMCliente.TAPLibM
Imports TAPuntoLCliente

Partial Public Class frmTAPunto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a response row to the user. If anything throws, the catch rewrites drMen as a declined
    ''' reply with code "96" and the exception text. A caller that reads the row afterwards then
    ''' sees a failure instead of getting the exception.
    ''' </summary>
    Private Sub RespuestaTarjeta(ByVal drMen As DataRow)
        Try
            If (drMen("Aprobado") AndAlso drMen("Operacion") <> "V") Then
                If drMen("Operacion") <> "F" Then
                End If
            End If

            ' When cLibBase.Componente is true, no dialog is shown and the row is returned as it
            ' came in.
            If Not cLibBase.Componente Then

                Dim frmResp As New frmRespuesta
                With frmResp
                    ' CargarLib passes the dialog the form's shared objects and card parameters
                    ' before the row is assigned, so the dialog works on the same state as this
                    ' form.
                    .CargarLib(cTAPunto, cLibPunto, cLibBase, cLeerTarjeta.ParTarjeta)
                    .drMen = drMen
                    ' An operation letter not listed here leaves the label with its design-time
                    ' text.
                    Select Case drMen("Operacion")
                        Case "C"
                            .lblOperacion.Text = "CANJE PUNTO"
                        Case "G"
                            .lblOperacion.Text = "DEVOLUCIÓN CANJE PUNTO"
                        Case "F"
                            .lblOperacion.Text = "ANULACIÓN CANJE PUNTO"
                        Case "A"
                            .lblOperacion.Text = "ACREDITAR PUNTO"
                        Case "D"
                            .lblOperacion.Text = "DEVOLVOCIÓN ACREDITAR PUNTO"
                        Case "E"
                            .lblOperacion.Text = "ANULACÍON ACREDITAR PUNTO"
                        Case "V"
                            .lblOperacion.Text = "CONSULTA TARJETA"
                    End Select
                    .lblTransaccion.Text = drMen("Transaccion")
                    .lblTarjeta.Text = cLeerTarjeta.ParTarjeta.Nombre
                    .lblNroTarjeta.Text = cLibPunto.MascaraNroTarjeta(cLeerTarjeta.NroTarjeta)
                    ' "Aprobado" is treated as a Boolean, so an approved row shows "SI" and a
                    ' declined one shows "NO".
                    .lblAprobado.Text = IIf(Not drMen("Aprobado"), "NO", "SI")
                    ' The extra text is appended only when it is non-blank after trimming. For
                    ' example, Respuesta "APROBADA" with TextoAdicional "X" shows "APROBADA - X".
                    If Fto.CNullStr(drMen("TextoAdicional")).Trim <> "" Then
                        .lblRespuesta.Text = drMen("Respuesta") & " - " & drMen("TextoAdicional")
                    Else
                        .lblRespuesta.Text = drMen("Respuesta")
                    End If

                    ' Button rules. Approved and not a consultation: Confirm is on and Manual is
                    ' off. Approved consultation: both are off. Declined consultation: both are
                    ' off. Declined other operation: Confirm is off and Manual follows
                    ' cTAPunto.AutorizarManual.
                    If drMen("Aprobado") Then
                        .cmdManual.Enabled = False
                        If drMen("Operacion") = "V" Then
                            .cmdConfirmar.Enabled = False
                        Else
                            .cmdConfirmar.Enabled = True
                        End If
                    Else
                        .cmdConfirmar.Enabled = False
                        If drMen("Operacion") = "V" Then
                            .cmdManual.Enabled = False
                        Else
                            .cmdManual.Enabled = cTAPunto.AutorizarManual
                        End If
                    End If
                    .StartPosition = FormStartPosition.CenterParent
                    ' ShowDialog blocks until the user closes the dialog. A form shown modally is
                    ' not disposed when it closes, so the explicit Dispose releases it.
                    .ShowDialog(Me)
                    .Dispose()
                End With
            End If

        Catch ex As Exception
            drMen("Aprobado") = False
            drMen("CodRespuesta") = "96"
            drMen("Respuesta") = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Loads a response row into cTAPunto. A Nothing row is ignored. The identifying and result
    ''' fields are always copied, and the amount, card and operation fields are copied only for rows
    ''' whose Operacion is not "T".
    ''' </summary>
    Public Sub CargarRespuesta(ByVal drMen As DataRow)
        If IsNothing(drMen) Then Exit Sub
        ' IdTarjetaOFF goes through Fto.CTInt, unlike the other ids, which are assigned straight
        ' from the row.
        Me.cTAPunto.TransPend = Fto.CTInt(drMen("IdTarjetaOFF"))
        Me.cTAPunto.TransPunto = drMen("Transaccion")
        Me.cTAPunto.Tarjeta = drMen("Tarjeta")
        Me.cTAPunto.IdTarjeta = drMen("IdTarjeta")
        Me.cTAPunto.IdConcentrador = drMen("IDConcentrador")
        Me.cTAPunto.Aprobado = drMen("Aprobado")
        Me.cTAPunto.Respuesta = drMen("Respuesta")
        Me.cTAPunto.CodRespuesta = drMen("CodRespuesta")
        Me.cTAPunto.Autorizacion = Fto.CNullStr(drMen("Autorizacion"))
        Me.cTAPunto.TextoAdicional = Fto.CNullStr(drMen("TextoAdicional"))
        Me.cTAPunto.Ticket = Fto.CNullStr(drMen("Ticket")).Trim
        Me.cTAPunto.Lote = Fto.CNullStr(drMen("Lote")).Trim
        Me.cTAPunto.IDTerminal = Fto.CNullStr(drMen("IdTerminal"))
        Me.cTAPunto.CodComercio = Fto.CNullStr(drMen("CodComercio"))
        ' For "T" rows, Monto, Operacion, Modo, Fecha and the other fields below keep whatever
        ' values cTAPunto already had.
        If Fto.CNullStr(drMen("Operacion")) <> "T" Then
            Me.cTAPunto.Monto = drMen("Monto")
            Me.cTAPunto.MontoAcred = drMen("MontoAcred")
            Me.cTAPunto.Puntos = drMen("Puntos")
            Me.cTAPunto.PorcDesc = drMen("PorcDesc")
            Me.cTAPunto.Moneda = drMen("Moneda")
            ' An unlisted letter leaves cTAPunto.Operacion at its previous value.
            Select Case drMen("Operacion")
                Case "C"
                    Me.cTAPunto.Operacion = TAPunto.TIPO_OPERACION.CanjePunto
                Case "F"
                    Me.cTAPunto.Operacion = TAPunto.TIPO_OPERACION.AnulCanjePunto
                Case "E"
                    Me.cTAPunto.Operacion = TAPunto.TIPO_OPERACION.AnulAcreditarPunto
                Case "D"
                    Me.cTAPunto.Operacion = TAPunto.TIPO_OPERACION.DevAcreditarPunto
                Case "A"
                    Me.cTAPunto.Operacion = TAPunto.TIPO_OPERACION.AcreditarPunto
                Case "G"
                    Me.cTAPunto.Operacion = TAPunto.TIPO_OPERACION.DevCanjePunto
                Case "V"
                    Me.cTAPunto.Operacion = TAPunto.TIPO_OPERACION.ConsultaTarjeta
            End Select

            ' Modo is reset to online first so that an offline value from an earlier row does not
            ' carry over.
            Me.cTAPunto.Modo = TAPunto.TIPO_MODOOPERACION.OnLinea
            ' Modo "F" from the gateway marks an offline transaction, as in TAPunto.CargarRespuesta.
            If drMen("Modo") = "F" Then Me.cTAPunto.Modo = TAPunto.TIPO_MODOOPERACION.OffLinea
            Me.cTAPunto.Hora = drMen("Hora")
            Me.cTAPunto.Fecha = drMen("Fecha")
            Me.cTAPunto.UsuarioCI = drMen("UsuCI")
            Me.cTAPunto.NroTarjeta = drMen("NroTarjeta")
            Me.cTAPunto.Titular = drMen("Titular")
            ' Manual is true only when the column equals "1". Any other value counts as not
            ' manual.
            Me.cTAPunto.Manual = (drMen("Manual") = "1")
            Me.cTAPunto.Cuotas = drMen("Cuotas")
            Me.cTAPunto.Plan = drMen("Plan")
            Me.cTAPunto.TipoPlan = drMen("TipoPlan")
            Me.cTAPunto.PlanVenta = drMen("IDTarjetaPlan")
            Me.cTAPunto.CI = drMen("CI")
            ' Val reads the leading numeric part of the value. Text that does not start with a
            ' digit gives 0.
            Me.cTAPunto.ModoLectura = Val(drMen("ModoLectura"))
        End If
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Converts an amount into the target currency. If both currencies are the same, or the
    ''' exchange rate is zero, the amount is returned unchanged, which also avoids dividing by zero.
    ''' Converting to pesos multiplies by the rate and converting to dollars divides. At rate 40,
    ''' 100 dollars becomes 4000 pesos and 4000 pesos becomes 100 dollars.
    ''' </summary>
    Public Function PasoImporte(ByVal Importe As Decimal, ByVal MonOri As Int16, ByVal MonDes As Int16, ByVal TipCam As Decimal) As Decimal
        If MonOri = MonDes Then
            PasoImporte = Importe
        ElseIf TipCam = 0 Then
            PasoImporte = Importe
        Else
            Select Case MonDes
                Case TAPunto.TIPO_MONEDA.Pesos     '0 = Pesos
                    PasoImporte = Importe * TipCam
                Case TAPunto.TIPO_MONEDA.Dolares   '1 = Dólares
                    PasoImporte = Importe / TipCam
            End Select
        End If
    End Function

    ''' <summary>
    ''' Fills CboImpWIN with the installed Windows printers and preselects the one whose name
    ''' matches cLibBase.NombreImpresora, ignoring case. If none match, index 0 is selected. If
    ''' several match, the last one wins. With no printers installed, nothing is selected.
    ''' </summary>
    Private Sub CargaImpWIN()
        Dim Impresoras As PrinterSettings.StringCollection
        Dim i As Integer
        Dim Indice As Integer
        With CboImpWIN
            CboImpWIN.Items.Clear()
            Indice = 0
            Impresoras = System.Drawing.Printing.PrinterSettings.InstalledPrinters
            For i = 0 To Impresoras.Count - 1
                .Items.Add(Impresoras(i).ToString)
                If UCase(Impresoras(i).ToString) = UCase(cLibBase.NombreImpresora) Then
                    Indice = i
                End If
            Next
            If .Items.Count > 0 Then
                .SelectedIndex = Indice
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks the form's fields in a fixed order and stops at the first failure, showing a message
    ''' and focusing the offending control. It returns True only if every check passes. An exception
    ''' shows an error message and returns False.
    ''' </summary>
    Private Function ValidarDatosTransaccion() As Boolean
        Dim ErrorFecha As String
        Dim mValido As Boolean = False

        Try
#Region "Validar Transaccion"
            With txtMonto
                ' A consultation needs no amount, so the amount is forced to 0 and the amount
                ' checks are skipped.
                If Not optConsulta.Checked Then
                    If Trim(.Text) = "" Then
                        MsgBox("Debe de Ingresar Monto de la Transaccion", MsgBoxStyle.Exclamation, Me.ProductName)
                        .Focus()
                        Exit Function
                    ElseIf Not IsNumeric(.Text) Then
                        MsgBox("Debe de Ingresar Monto Válido", MsgBoxStyle.Exclamation, Me.ProductName)
                        .Focus()
                        Exit Function
                    ElseIf Math.Round(Fto.CTDec(.Text), 2) <= 0 Then
                        MsgBox("Debe de Ingresar Monto Válido", MsgBoxStyle.Exclamation, Me.ProductName)
                        .Focus()
                        Exit Function
                    End If
                Else
                    .Text = 0
                End If
            End With

            If txtTitular.Text.Trim = "" Then
                MsgBox("Debe de Ingresar Titular de la Tarjeta", MsgBoxStyle.Exclamation, Me.ProductName)
                If Not txtTitular.Enabled Then txtTitular.Enabled = True
                txtTitular.Focus()
                Exit Function
            End If

            ' The card's expiry date is checked only for operations other than consultation.
            ' ValidaFechaTarjeta fills ErrorFecha with the message to show.
            If Not optConsulta.Checked Then
                'Valido Fecha Tarjeta
                If Not cLeerTarjeta.ValidaFechaTarjeta(Me.cLeerTarjeta.ParTarjeta.IDConcentrador, txtVencimiento.Text, ErrorFecha) Then
                    MsgBox(ErrorFecha, MsgBoxStyle.Exclamation, Me.ProductName)
                    If txtVencimiento.Enabled Then txtVencimiento.Focus()
                    Exit Function
                End If

            End If

            ' The selected operation must be allowed by the card's parameters (Consulta,
            ' Acreditar, Canje). Each failure returns focus to the amount box.
            If optConsulta.Checked Then
                If Me.cLeerTarjeta.ParTarjeta.Consulta = False Then
                    MsgBox("Tarjeta No Permite Consulta", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtMonto.Focus()
                    Exit Function
                End If
            End If

            If optAcreditar.Checked Then
                If Me.cLeerTarjeta.ParTarjeta.Acreditar = False Then
                    MsgBox("Tarjeta No Permite Acreditacion", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtMonto.Focus()
                    Exit Function
                End If
            End If

            If optCanjePto.Checked Then
                If Me.cLeerTarjeta.ParTarjeta.Canje = False Then
                    MsgBox("Tarjeta No Permite Canje", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtMonto.Focus()
                    Exit Function
                End If
            End If

            ' The CVC, C.I., original-document, payment-method, invoice and user-ID fields are
            ' required only while enabled, so whatever code enables them decides which are
            ' mandatory.
            If txtCVC.Enabled Then
                If txtCVC.Text.Trim = "" Then
                    MsgBox("Debe de Ingresarse CVC", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtCVC.Focus()
                    Exit Function
                ElseIf Not IsNumeric(txtCVC.Text.Trim) Then
                    MsgBox("CVC debe ser Numérico", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtCVC.Focus()
                    Exit Function
                End If
            End If

            If txtCI.Enabled Then
                If txtCI.Text.Trim = "" Then
                    MsgBox("Debe de Ingresarse C.I.", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtCI.Focus()
                    Exit Function
                End If
            End If

            If txtDocOrg.Enabled Then
                If txtDocOrg.Text.Trim = "" Then
                    MsgBox("Debe de Ingresarse Nro Doc correspondiente a Transacción Original", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtDocOrg.Focus()
                    Exit Function
                End If
            End If

            If cmbFormaDePago.Enabled Then
                If cmbFormaDePago.SelectedIndex = -1 Then
                    MsgBox("Debe de Seleccionar Forma de Pago", MsgBoxStyle.Exclamation, Me.ProductName)
                    cmbFormaDePago.Focus()
                    Exit Function
                End If
            End If

            If txtNroFactura.Enabled Then
                If txtNroFactura.Text.Trim = "" Then
                    MsgBox("Debe de Ingresarse Numero de Factura", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtNroFactura.Focus()
                    Exit Function
                End If
            End If

            If txtCiUsu.Enabled Then
                If txtCiUsu.Text.Trim = "" Then
                    MsgBox("Debe de Ingresarse Cedula de Usuario", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtCiUsu.Focus()
                    Exit Function
                End If
            End If

#End Region

            mValido = True

        Catch ex As Exception
            MsgBox("ERROR al Validar Datos - " & ex.GetBaseException.Message, MsgBoxStyle.Exclamation, Me.ProductName)

        End Try

        Return mValido
    End Function


    ''' <summary>
    ''' Index 0 shows the communication-port list. Index 1 hides both lists. Index 2 shows the
    ''' Windows printer list and reloads it from the installed printers. Whenever the port list is
    ''' hidden, it is reset to its first entry and disabled.
    ''' </summary>
    Private Sub cboImpresora_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboImpresora.SelectedIndexChanged
        If cboImpresora.SelectedIndex = 0 Then 'SI ES POS ES COMUNICACION
            lblImpWin.Visible = False
            CboImpWIN.Visible = False
            lblComm.Visible = True
            CboComm.Visible = True
            CboComm.Enabled = True
        ElseIf cboImpresora.SelectedIndex = 1 Then 'SIGMA
            lblImpWin.Visible = False
            CboImpWIN.Visible = False
            lblComm.Visible = False
            CboComm.Visible = False
            CboComm.SelectedIndex = 0
            CboComm.Enabled = False
        ElseIf cboImpresora.SelectedIndex = 2 Then
            lblComm.Visible = False
            CboComm.Visible = False
            CboComm.SelectedIndex = 0
            CboComm.Enabled = False
            lblImpWin.Visible = True
            CboImpWIN.Visible = True
            CargaImpWIN()
        End If
    End Sub


    ''' <summary>
    ''' Enter is marked as handled and sent on as Tab, so it moves focus to the next control instead
    ''' of acting on the current one.
    ''' </summary>
    Private Sub TabTAP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TabTAP.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                SendKeys.Send("{TAB}")
            Case Keys.F3
                ' F3 reprints a ticket. It only works outside component mode, while cmdProcesar is
                ' enabled, when ticket printing is turned on, and when no card number has been
                ' typed.
                If cLibBase.Componente Then Exit Sub
                'Imprimir Transaccion
                If Not cmdProcesar.Enabled Then Exit Sub
                If Not cLibBase.Imprime Then
                    MsgBox("No se Selecciono la Opcion Imprimir Ticket", MsgBoxStyle.Exclamation, Application.ProductName)
                    Exit Sub
                End If
                If Trim(txtNroTarjeta.Text) <> "" Then
                    MsgBox("Opcion NO Valida si se han Ingresado Datos de Tarjeta", MsgBoxStyle.Exclamation, Application.ProductName)
                    Exit Sub
                End If
                Dim mTar As Integer
                ' For a lot closure, the card id is read from the text before the first "-" in
                ' cmbTarjeta. For example, "12 - ABC" gives Val("12 ") = 12. If there is no dash
                ' or the result is zero, the user is asked to choose a card instead.
                If optCierre.Checked Then
                    Dim mPos As Integer = InStr(1, Me.cmbTarjeta.Text, "-")
                    If mPos > 0 Then mTar = Val(Mid(Me.cmbTarjeta.Text, 1, mPos - 1))
                    If mTar > 0 Then
                        If MsgBox("ReImprimir Cierre Lote para Tarjeta Seleccionda", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Application.ProductName) = MsgBoxResult.Yes Then
                            Try
                                ' "T" together with the parsed card id asks the library to reprint
                                ' that card's lot closure.
                                cLibPunto.ReImprimirTicket("T", mTar)
                            Catch ex As Exception
                                MsgBox("ERROR al Imprimir Voucher - " & ex.GetBaseException.Message, MsgBoxStyle.Critical, Application.ProductName)
                            End Try
                        End If
                    Else
                        MsgBox("Debe Seleccionar Tarjeta a Imprimir Cierre", MsgBoxStyle.Exclamation, Application.ProductName)
                    End If
                Else
                    If MsgBox("ReImprimir Ultima Transaccion", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Application.ProductName) = MsgBoxResult.Yes Then
                        Try
                            ' The operation letter comes from the selected radio button. A
                            ' consultation is reprinted under the same letter as a points
                            ' redemption, "C".
                            Dim mOper As String
                            If optAcreditar.Checked Then
                                mOper = "A"
                            ElseIf optDevAcreditar.Checked Then
                                mOper = "D"
                            ElseIf optCanjePto.Checked OrElse optConsulta.Checked Then
                                mOper = "C"
                            ElseIf optDevCanjePto.Checked Then
                                mOper = "G"
                            End If
                            ' A card id of 0 is passed with the operation letter when reprinting
                            ' the last transaction.
                            cLibPunto.ReImprimirTicket(mOper, 0)
                        Catch ex As Exception
                            MsgBox("ERROR al Imprimir Voucher - " & ex.GetBaseException.Message, MsgBoxStyle.Critical, Application.ProductName)
                        End Try
                    End If
                End If
            Case Else
        End Select
    End Sub

End Class
