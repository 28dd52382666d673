''' <summary>
''' Shows the gateway's answer to an operation (frmTAPunto.RespuestaTarjeta fills it). Confirmar
''' prints the voucher when it applies; Manual sends a rejected operation again as an offline one
''' with an authorization code typed in.
''' </summary>
Public Class frmRespuesta

    Dim Fto As New Nad2010.NadFormato
    Dim cTAPunto As TAPunto
    Dim cLibPunto As TAPuntoLCliente.TAPLibPunto
    Dim cLibBase As TAPuntoLCliente.TAPLibBase
    Dim ParTarjeta As TAPunto.TParamTarjeta

    Public drMen As DataRow

    Friend Sub CargarLib(ByVal oTAPunto As TAPunto, ByVal oLibPunto As TAPuntoLCliente.TAPLibPunto, ByVal oLibBase As TAPuntoLCliente.TAPLibBase, ByVal pParTarjeta As TAPunto.TParamTarjeta)
        cTAPunto = oTAPunto
        cLibPunto = oLibPunto
        cLibBase = oLibBase
        ParTarjeta = pParTarjeta
    End Sub

    ''' <summary>
    ''' The card's setting for drMen's operation: Acred for A, D and E, Canje for C, G and F, False
    ''' for any other.
    ''' </summary>
    Private Function PermiteOperacion(ByVal Acred As Boolean, ByVal Canje As Boolean) As Boolean
        Select Case Fto.CNullStr(drMen("Operacion"))
            Case "A", "D", "E"
                Return Acred
            Case "C", "G", "F"
                Return Canje
        End Select
        Return False
    End Function

    Private Sub cmdConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfirmar.Click
        Try
            If cLibBase.Imprime AndAlso PermiteOperacion(ParTarjeta.AcredImprimir, ParTarjeta.CanjeImprimir) Then
                cLibPunto.ImprimirTicket(drMen)
            End If
        Catch ex As Exception
            MsgBox("ERROR al Imprimir - " & ex.Message, vbCritical, Me.Text)
        End Try
        Me.Close()
    End Sub

    Private Sub cmdManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdManual.Click
        If PermiteOperacion(ParTarjeta.AcredOFF, ParTarjeta.CanjeOFF) Then
            txtAutorizacion.Text = ""
            gpbManual.Visible = True
            txtAutorizacion.Focus()
        Else
            MsgBox("La Tarjeta no permite Autorización Manual", vbExclamation, Me.Text)
        End If
    End Sub

    Private Sub txtAutorizacion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAutorizacion.KeyPress
        If ParTarjeta.CodAutorizNro AndAlso Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Sends drMen again offline (Modo "F") with the authorization code and shows the new answer.
    ''' </summary>
    Private Sub cmdAutorizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutorizar.Click
        Dim sCodigo As String = txtAutorizacion.Text.Trim
        If sCodigo = "" OrElse (ParTarjeta.CodAutorizNro AndAlso Not sCodigo.All(AddressOf Char.IsDigit)) Then
            MsgBox("Ingrese un Código de Autorización válido", vbExclamation, Me.Text)
            txtAutorizacion.Focus()
            Exit Sub
        End If

        Try
            drMen("Modo") = "F"
            drMen("Autorizacion") = sCodigo
            Dim bAprobado As Boolean = cLibPunto.ProcesarTarjeta(drMen)

            lblTransaccion.Text = Fto.CNullStr(drMen("Transaccion"))
            lblAprobado.Text = IIf(bAprobado, "SI", "NO")
            If Fto.CNullStr(drMen("TextoAdicional")).Trim <> "" Then
                lblRespuesta.Text = Fto.CNullStr(drMen("Respuesta")) & " - " & Fto.CNullStr(drMen("TextoAdicional"))
            Else
                lblRespuesta.Text = Fto.CNullStr(drMen("Respuesta"))
            End If
            cmdConfirmar.Enabled = bAprobado
            cmdManual.Enabled = False
            gpbManual.Visible = False
        Catch ex As Exception
            MsgBox("ERROR en Autorización Manual - " & ex.Message, vbCritical, Me.Text)
        End Try
    End Sub

End Class
