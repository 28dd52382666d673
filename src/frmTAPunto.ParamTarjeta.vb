' Drives the card-entry part of the form by validating a manually typed card number, then enabling
' only the optional fields that the loaded card's parameters allow, and it also shows progress
' from the closing and transaction processes. Validation clears earlier swipe data, checks the
' number and looks up the card. It then checks that manual entry is allowed for the checked
' operation before storing, masking and locking the number. HabilitarParamTarjeta reads
' cLeerTarjeta.ParTarjeta, so it is only meaningful after BuscoTarjeta has succeeded. The two
' progress handlers only touch two labels while gpbCierre is visible.
Imports TAPuntoICliente.TAPunto
Imports Nad2010
Imports Nad2010Win

Partial Public Class frmTAPunto
    Inherits System.Windows.Forms.Form

    'Delegados y Variables
    'Libreria Local
    ''' <summary>
    ''' Enables the optional card fields according to the loaded card's parameters for the checked
    ''' operation. It does nothing until cLeerTarjeta exists.
    ''' </summary>
    Public Sub HabilitarParamTarjeta()
        If IsNothing(cLeerTarjeta) = False Then
            ' If no operation option is checked, no branch runs and the enabled states stay as
            ' they were, but the blanking below still applies.
            If optConsulta.Checked Then
                'Consulta
                txtCI.Enabled = cLeerTarjeta.ParTarjeta.ConsCI
                txtCVC.Enabled = cLeerTarjeta.ParTarjeta.ConsCVC
                ' A query never takes invoice, user CI or origin document, whatever the card
                ' parameters say.
                txtNroFactura.Enabled = False
                txtCiUsu.Enabled = False
                txtDocOrg.Enabled = False
            ElseIf optAcreditar.Checked Then
                'Acreditar
                txtCI.Enabled = cLeerTarjeta.ParTarjeta.AcredCI
                txtCVC.Enabled = cLeerTarjeta.ParTarjeta.AcredCVC
                txtNroFactura.Enabled = cLeerTarjeta.ParTarjeta.AcredDatosFac
                txtCiUsu.Enabled = cLeerTarjeta.ParTarjeta.AcredDatosUsu
                txtDocOrg.Enabled = False
            ElseIf optDevAcreditar.Checked Then
                'Dev Acreditar
                txtCI.Enabled = cLeerTarjeta.ParTarjeta.AcredCI
                txtCVC.Enabled = cLeerTarjeta.ParTarjeta.AcredCVC
                txtNroFactura.Enabled = False
                txtCiUsu.Enabled = False
                ' Reversals always open txtDocOrg without consulting any parameter, and they reuse
                ' the crediting flags for CI and CVC.
                txtDocOrg.Enabled = True
            ElseIf optCanjePto.Checked Then
                'Canje de Puntos
                txtCI.Enabled = cLeerTarjeta.ParTarjeta.CanjeCI
                txtCVC.Enabled = cLeerTarjeta.ParTarjeta.CanjeCVC
                txtNroFactura.Enabled = False
                txtCiUsu.Enabled = False
                txtDocOrg.Enabled = False
            ElseIf optDevCanjePto.Checked Then
                'Dev Puntos
                txtCI.Enabled = cLeerTarjeta.ParTarjeta.CanjeCI
                txtCVC.Enabled = cLeerTarjeta.ParTarjeta.CanjeCVC
                txtNroFactura.Enabled = False
                txtCiUsu.Enabled = False
                txtDocOrg.Enabled = True
            End If
            ' Blanking disabled fields means a value typed under a previously checked operation
            ' cannot remain in a field the current operation does not take.
            If txtNroFactura.Enabled = False Then txtNroFactura.Text = ""
            If txtCiUsu.Enabled = False Then txtCiUsu.Text = ""
            If txtDocOrg.Enabled = False Then txtDocOrg.Text = ""
        End If
    End Sub

    Private Sub txtNroTarjeta_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNroTarjeta.Validating
        ' A disabled field holds a masked or swiped number, already validated; Mono validates every
        ' field when the window closes, disabled ones too.
        If Not txtNroTarjeta.Enabled Then Exit Sub
        Try
            ' Runs before the empty check, so clearing the field still drops earlier swipe data
            ' but leaves the field editable without cancelling.
            cLeerTarjeta.LimpiarBanda()
            If txtNroTarjeta.Text <> "" Then
                If IsNumeric(txtNroTarjeta.Text) = False Then
                    MsgBox("ERROR al Validar Tarjeta - Tarjeta debe ser Valor Numerico Valido", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtNroTarjeta.Text = ""
                    txtNroTarjeta.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
                ' The lookup is scoped to cLibBase.Empresa and cLibBase.Deposito, and a card
                ' unknown there is rejected the same way as a non-numeric entry.
                If cLeerTarjeta.BuscoTarjeta(txtNroTarjeta.Text, cLibBase.Empresa, cLibBase.Deposito) = False Then
                    MsgBox("ERROR al Validar Tarjeta - TARJETA NO VALIDA", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtNroTarjeta.Text = ""
                    txtNroTarjeta.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
                'Verificar Parametro de Tarjeta
                If optConsulta.Checked And cLeerTarjeta.ParTarjeta.ConsIngManual = False Then
                    MsgBox("Ingreso Manual No Permitido para esta Tarjeta", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtNroTarjeta.Text = ""
                    txtNroTarjeta.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
                If (optAcreditar.Checked Or optDevAcreditar.Checked) AndAlso cLeerTarjeta.ParTarjeta.AcredIngManual = False Then
                    MsgBox("Ingreso Manual No Permitido para esta Tarjeta", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtNroTarjeta.Text = ""
                    txtNroTarjeta.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
                If (optCanjePto.Checked Or optDevCanjePto.Checked) AndAlso cLeerTarjeta.ParTarjeta.CanjeIngManual = False Then
                    MsgBox("Ingreso Manual No Permitido para esta Tarjeta", MsgBoxStyle.Exclamation, Me.ProductName)
                    txtNroTarjeta.Text = ""
                    txtNroTarjeta.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
                ' The raw number is stored before masking replaces the text. Disabling the field
                ' afterwards makes the early exit skip later validations, which would otherwise
                ' reject the masked, non-numeric text.
                cLeerTarjeta.NroTarjeta = txtNroTarjeta.Text
                HabilitarControlTarjeta(False)
                HabilitarParamTarjeta()
                txtNroTarjeta.Text = cLibPunto.MascaraNroTarjeta(txtNroTarjeta.Text)
                txtNroTarjeta.Enabled = False
                txtVencimiento.Focus()
            End If
        Catch ex As Exception
            ' GetBaseException shows the innermost error, and the swipe data is cleared again so a
            ' half-loaded card is not kept.
            MsgBox("ERROR al Validar Tarjeta - " & ex.GetBaseException.Message, MsgBoxStyle.Exclamation, Me.ProductName)
            cLeerTarjeta.LimpiarBanda()
            txtNroTarjeta.Text = ""
            txtNroTarjeta.Focus()
            e.Cancel = True
        End Try
    End Sub
    '------------------------------
    'PROCESO DE CIERRE ASINCRONICO
    '------------------------------
    Private Sub ProcesoCierre(ByVal Empresa As String, ByVal Caja As String, ByVal Tarjeta As String, ByVal Operacion As String, ByVal TotCompra As Integer, ByVal TotDevolucion As Integer, ByVal TotAnulacion As Integer, ByVal MontCompra As Decimal, ByVal MontDevolucion As Decimal, ByVal MontAnulacion As Decimal, ByVal CodProceso As String, ByVal Proceso As String)
        ' Only the card and process description are displayed; the totals and amounts passed in
        ' are not used here, and any display error is swallowed so it never reaches the caller.
        Try
            If gpbCierre.Visible Then
                lblITarjeta.Text = Tarjeta
                lblICierre.Text = Proceso
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors ProcesoCierre for transactions, sharing the same two labels, so whichever handler
    ''' runs last decides what is shown.
    ''' </summary>
    Private Sub ProcesoTransaccion(ByVal Empresa As String, ByVal Caja As String, ByVal Tarjeta As String, ByVal Operacion As String, ByVal TraProceso As Integer, ByVal TraTotal As Integer, ByVal CodProceso As String, ByVal Proceso As String)
        Try
            If gpbCierre.Visible Then
                lblITarjeta.Text = Tarjeta
                lblICierre.Text = Proceso
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
