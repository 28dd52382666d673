''' <summary>
''' The card read dialog. It captures a keyboard stripe reader or, on a terminal of type 9, reads the
''' card in the PIN pad. After ShowDialog, Proceso says how it ended ("BANDA", "CHIP", "F1" or
''' "ESCAPE"), Banda holds what was read and PPad whether the pad read it.
''' </summary>
Public Class frmLeeTarjeta

    Public Enum Tipo_Leer
        Tarjeta
    End Enum

    Public QLee As Tipo_Leer
    Public Monto As Decimal
    ''' <summary>0 pesos, 1 dollars.</summary>
    Public Moneda As Short

    Public Proceso As String = "ESCAPE"
    Public Banda As String = ""
    Public PPad As Boolean = False

    Dim cLibPunto As TAPuntoLCliente.TAPLibPunto
    Dim cLeerTarjeta As TAPLeerTarjeta

    Friend Sub CargarLib(ByVal oLibPunto As TAPuntoLCliente.TAPLibPunto, ByVal oLeerTarjeta As TAPLeerTarjeta)
        cLibPunto = oLibPunto
        cLeerTarjeta = oLeerTarjeta
    End Sub

    Private Sub frmLeeTarjeta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblMonto.Text = IIf(Moneda = TAPunto.TIPO_MONEDA.Pesos, "$u ", "u$s ") & CNumFto(Monto, 2)
        If cLibPunto.TipoTerminal = 9 Then lblMensaje.Text = "Ingrese la Tarjeta en el PinPad"
    End Sub

    Private Sub frmLeeTarjeta_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If cLibPunto.TipoTerminal = 9 Then LeerPinPad()
    End Sub

    ''' <summary>
    ''' Reads the card in the pad into a new TagID of the reader. Any failure is shown and ends as
    ''' "ESCAPE".
    ''' </summary>
    Private Sub LeerPinPad()
        Dim oPP As New PinPad.cPinPadXPI
        Dim oTag As New PinPad.cTagID
        Me.Refresh()
        Try
            oPP.Puerto = cLibPunto.PPPuerto
            cLeerTarjeta.TagID = oTag
            If oPP.LeerTarjeta(oTag) Then
                If oTag.LecturaCHIP Then
                    Proceso = "CHIP"
                Else
                    Proceso = "BANDA"
                    Banda = oTag.Banda
                End If
                PPad = True
            Else
                MsgBox(oPP.MsgError, vbCritical, Me.Text)
            End If
        Catch ex As Exception
            MsgBox("ERROR al Leer PinPad - " & ex.Message, vbCritical, Me.Text)
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every character typed by the reader goes into Banda; Enter ends a line, and the line holding
    ''' track II ("=") ends the read.
    ''' </summary>
    Private Sub frmLeeTarjeta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        e.Handled = True
        If e.KeyChar = Chr(13) Then
            Dim sLinea As String = Mid(Banda, InStrRev(Banda, vbCr) + 1)
            Banda &= vbCr
            If sLinea.Contains("=") Then
                Proceso = "BANDA"
                Me.Close()
            End If
        Else
            Banda &= e.KeyChar
        End If
    End Sub

    Private Sub frmLeeTarjeta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                e.SuppressKeyPress = True
                Proceso = "F1"
                Me.Close()
            Case Keys.Escape
                e.SuppressKeyPress = True
                Proceso = "ESCAPE"
                Me.Close()
        End Select
    End Sub

End Class
