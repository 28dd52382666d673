' Shows the live progress and totals of a closing run by cLibPunto, which CargarLib must supply
' before the form loads. Load subscribes to the library's two events and starts a one-second
' timer. Each tick checks the connection in cLibBase. Once it is connected, or after ten failed
' ticks, the tick calls ProcesarCierre once with drMen. While that runs, ProcesoTransaccion events
' drive the progress bar and ProcesoCierre events fill the totals. The form can't be closed until
' that attempt ends, and closing then removes the handlers.
Imports System.ComponentModel

Public Class frmEstadoCierre

#Region "Declaraciones"

    Dim bInicio As Boolean = True
    ''' <summary>
    ''' Counts ticks without a TCP connection; at 10 ticks (about ten seconds at the 1000 ms
    ''' interval) the closing runs anyway.
    ''' </summary>
    Dim nIntento As Integer = 0

    Dim Fto As New Nad2010.NadFormato
    Dim cTAPunto As TAPunto
    Dim cLibPunto As TAPuntoLCliente.TAPLibPunto
    Dim cLibBase As TAPuntoLCliente.TAPLibBase

#End Region

#Region "Eventos del Formulario"

    ''' <summary>
    ''' Passed to ProcesarCierre and read for its "Respuesta" column on failure, so the caller must
    ''' set it before the first tick.
    ''' </summary>
    Public drMen As DataRow

    Public Sub CargarLib(ByVal oTAPunto As TAPunto, ByVal oLibPunto As TAPuntoLCliente.TAPLibPunto, ByVal oLibBase As TAPuntoLCliente.TAPLibBase)
        cTAPunto = oTAPunto
        cLibPunto = oLibPunto
        cLibBase = oLibBase
    End Sub

    Private Sub frmEstadoCierre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        cmdCancelar.Enabled = False
        grpProceso.Visible = False
        ' Needs CargarLib to have run first, since cLibPunto is otherwise Nothing.
        AddHandler cLibPunto.ProcesoTransaccion, AddressOf ProcesoTransaccion
        AddHandler cLibPunto.ProcesoCierre, AddressOf ProcesoCierre

        tmrCierre.Interval = 1000
        tmrCierre.Enabled = True

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub

    Private Sub frmEstadoCierre_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' The cancel button stays disabled until the tick has tried the closing, so this blocks
        ' closing mid-process. Handlers are only removed on a close that goes through.
        If Not (cmdCancelar.Enabled) Then
            e.Cancel = True
        Else
            Terminar()
        End If

    End Sub

    Private Sub ProcesoCierre(ByVal Empresa As String, ByVal Caja As String, ByVal Tarjeta As String, ByVal Operacion As String, ByVal TotCompra As Integer, ByVal TotDevolucion As Integer, ByVal TotAnulacion As Integer, ByVal MontCompra As Decimal, ByVal MontDevolucion As Decimal, ByVal MontAnulacion As Decimal, ByVal CodProceso As String, ByVal Proceso As String)
        Call MostrarCierre(Empresa, Caja, Tarjeta, TotCompra, TotDevolucion, TotAnulacion, MontCompra, MontDevolucion, MontAnulacion, CodProceso, Proceso)
    End Sub

    Private Sub ProcesoTransaccion(ByVal Empresa As String, ByVal Caja As String, ByVal Tarjeta As String, ByVal Operacion As String, ByVal TraProceso As Integer, ByVal TraTotal As Integer, ByVal CodProceso As String, ByVal Proceso As String)

        If Not (Me.grpProceso.Visible) Then
            Me.grpProceso.Visible = True
        End If

        If Me.grpProceso.Visible Then

            Call MostrarProceso(TraProceso, TraTotal, Proceso)

            ' Code "N7" hides the progress group after the step has been shown.
            If CodProceso = "N7" Then
                Me.grpProceso.Visible = False
                Application.DoEvents()
            End If

        End If

    End Sub

    Private Sub MostrarProceso(ByVal TraProceso As Integer, ByVal TraTotal As Integer, ByVal Proceso As String)

        ' The maximum is taken only from the first TraTotal seen while it is 0; later totals are
        ' ignored. Values past it are clamped: with Maximum 50 and TraProceso 60 the bar shows 50
        ' and the label 60.
        If pgrProceso.Maximum = 0 Then
            pgrProceso.Maximum = TraTotal
            lblProcF.Text = TraTotal
        End If

        If TraProceso < pgrProceso.Maximum Then
            pgrProceso.Value = TraProceso
        Else
            pgrProceso.Value = pgrProceso.Maximum
        End If

        lblProcI.Text = TraProceso
        lblProceso.Text = Proceso

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The Decimal amounts from ProcesoCierre widen to Double here before formatting with two
    ''' decimals.
    ''' </summary>
    Private Sub MostrarCierre(ByVal Empresa As String, ByVal Caja As String, ByVal Tarjeta As String, ByVal TotCompra As Integer, ByVal TotDevolucion As Integer, ByVal TotAnulacion As Integer, ByVal MontCompra As Double, ByVal MontDevolucion As Double, ByVal MontAnulacion As Double, ByVal CodProceso As String, ByVal Proceso As String)

        lblCaja.Text = Caja
        lblTarjeta.Text = Tarjeta
        Application.DoEvents()

        lblTotComp.Text = TotCompra
        lblTotDev.Text = TotDevolucion
        lblTotAn.Text = TotAnulacion

        lblMontComp.Text = Fto.CNumFto(MontCompra, 2)
        lblMontDev.Text = Fto.CNumFto(MontDevolucion, 2)
        lblMontAn.Text = Fto.CNumFto(MontAnulacion, 2)

        ' A blank Proceso keeps the previous status text.
        If Not (Trim(Proceso) = "") Then
            lblEstado.Text = Proceso
        End If

        Application.DoEvents()

    End Sub

#End Region

#Region "Rutinas de Control"

    Private Sub FinProcesoEstado()

        If Me.grpProceso.Visible Then
            Me.grpProceso.Visible = False
        End If

    End Sub

    Private Sub Terminar()
        RemoveHandler cLibPunto.ProcesoTransaccion, AddressOf ProcesoTransaccion
        RemoveHandler cLibPunto.ProcesoCierre, AddressOf ProcesoCierre
    End Sub

    Private Sub tmrCierre_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCierre.Tick

        Dim bCierre As Boolean

        Try

            bCierre = False


            If cLibBase.TcpConectado Then
                bCierre = True
            Else
                nIntento += 1
                If nIntento = 10 Then
                    bCierre = True
                End If
            End If

            If bCierre Then

                ' Disabled before ProcesarCierre so that ticks pumped by DoEvents during the call
                ' can't start a second closing.
                tmrCierre.Enabled = False

                If Not (cLibPunto.ProcesarCierre(drMen)) Then
                    MsgBox(drMen("Respuesta"), MsgBoxStyle.Exclamation)
                End If

            End If


        Catch ex As Exception
            MsgBox(ex.GetBaseException.Message, MsgBoxStyle.Exclamation)
        Finally

            ' If an exception comes while still unconnected, bCierre is False: the button stays
            ' disabled and the timer keeps trying.
            If bCierre Then
                cmdCancelar.Enabled = True
            End If

        End Try


    End Sub

#End Region


End Class
