' Wraps a card points terminal client in one class. Callers set merchant, card and amount
' properties, then call a processing method. That method gets the card data from a reader, a raw
' band or a stored read, and validates it. It then fills a message row from
' NadISO.CrearEstructura, passes it to cLibPunto, and copies the reply back into the same
' properties. cLibBase is built in the constructor, but cLibPunto, cLibLeer and cCaja are built
' lazily by IniciarLibPunto, so an initialising call must come first. LiberarVariables and
' BorrarCajaLectura clear per-operation state afterwards, and each processing call is appended to
' a daily log.
Option Strict Off
Imports Nad2010
Imports Nad2010Dato
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows
Imports System.Windows.Forms
Imports TAPuntoLCliente
Imports TAPISOTXTNad
Imports TAPuntoMCliente

Public Class TAPunto
   ''' <summary>
   ''' Created in the constructor. Holds connection, merchant identity and printer settings, and
   ''' most configuration properties read and write straight through to it.
   ''' </summary>
   Dim cLibBase As TAPLibBase
   ''' <summary>
   ''' Created only by IniciarLibPunto. It sends the message rows, loads parameters and prints, so
   ''' every member that uses it fails with a null reference until an initialising call has run.
   ''' </summary>
   Dim cLibPunto As TAPLibPunto
   ''' <summary>
   ''' Created by IniciarLibPunto on top of cLibPunto. Holds the current card read: tracks, number,
   ''' holder, expiry and the stored-read id. It also holds the card parameters found by
   ''' BuscoTarjeta.
   ''' </summary>
   Dim cLibLeer As TAPLeerTarjeta
   Dim Fto As New NadFormato
   Dim NadISO As New cTAPISOTXTNad
   ''' <summary>
   ''' Built on cLibBase.NadDato by IniciarLibPunto. Used only to delete the stored card read for
   ''' the current company and register.
   ''' </summary>
   Dim cCaja As clsCaja
   ''' <summary>
   ''' Kept in a field only while the interactive closing dialog is shown. The Finally block of
   ''' ProcesarCierre sets it back to Nothing.
   ''' </summary>
   Dim frmCr As frmEstadoCierre

   Dim nMoneda As Short = 0
   Dim nOperacion As TIPO_OPERACION
   Dim nIdTarjeta As Short = 0
   Dim nIDConcentrador As Short = 0
   Dim sTarjeta As String = ""
   Dim sTitular As String = ""
   Dim sNroTarjeta As String = ""
   Dim sCVC As String = ""
   Dim sCI As String = ""
   Dim sUsuarioCI As String = ""
   Dim sNroLocal As String = ""
   Dim nTarjetaPlan As Short = 0
   Dim nPlan As Short = 0
   Dim nTipoPlan As Short = 0
   ''' <summary>
   ''' Starts at one installment. The value is sent unchanged in the Cuotas column unless a caller
   ''' sets another.
   ''' </summary>
   Dim nCuota As Short = 1
   Dim nMonto As Decimal = 0
   Dim nMontoImp As Decimal = 0
   Dim nMontoAcred As Decimal = 0
   Dim nMontoAcredEmp As Decimal = 0
   Dim nPuntos As Decimal = 0
   Dim nPorcDesc As Decimal = 0
   Dim dFecha As Date
   Dim dFechaCierre As Date
   Dim sHora As String
   Dim nModo As TIPO_MODOOPERACION
   Dim nTransaccion As Integer = 0
   ''' <summary>
   ''' Sent as SecId only by ProcesarTALink.
   ''' </summary>
   Dim nSecId As Integer = 0
   ''' <summary>
   ''' Id of a pending transaction, taken from the IdTarjetaOFF reply column. ConfirmarTransaccion
   ''' needs it to be at least 1, and ImprimirTransaccion uses it as an alternative to nTransaccion.
   ''' </summary>
   Dim nTransPend As Integer = 0
   Dim sNroDocumento As String = ""
   Dim sNroDocOriginal As String = ""
   Dim bAprobado As Boolean = False
   Dim bManual As Boolean = False
   ''' <summary>
   ''' Sent to the server as two-digit text, so LecMANUAL becomes "01" and LecCHIP becomes "05".
   ''' IniciarVariables and ProcesarTarjeta reset it before each read or operation.
   ''' </summary>
   Dim nModoLectura As TIPO_MODOLECTURA = TIPO_MODOLECTURA.LecMANUAL
   Dim sCodRespuesta As String = ""
   Dim sRespuesta As String = ""
   Dim sIntervencion As String = ""
   Dim sTextoAdicional As String = ""
   Dim bModificarPlan As Boolean = True
   Dim bModificarCuota As Boolean = True
   Dim bModificarMonto As Boolean = True
   Dim bModificarMoneda As Boolean = True
   Dim bModificarOperacion As Boolean = True
   Dim bAutorizarManual As Boolean = True
   Dim bAprobarServidor As Boolean = True
   Dim sIdTerminal As String = ""
   Dim sCodComercio As String = ""
   Dim sAutorizacion As String = ""
   Dim sTipoDocumento As String = ""
   Dim sNroFactura As String = ""
   ''' <summary>
   ''' Filled only by FormaPagoMonto. Each call appends one fixed-width payment entry, and
   ''' LiberarVariables empties it after every operation so entries do not carry over.
   ''' </summary>
   Dim sFormaPagoMonto As String = ""
   ''' <summary>
   ''' Filled only by RubroMonto in the same append-only way. It is sent as the C57 field by
   ''' ProcesarTALink and cleared by LiberarVariables.
   ''' </summary>
   Dim sRubroMonto As String = ""

   Dim nLote As Integer = 0
   Dim nTicket As Integer = 0
   Dim nCopias As Short = 0
   ''' <summary>
   ''' Default position values. They are only stored and returned by PosicionX and PosicionY.
   ''' </summary>
   Dim nPosicionX As Integer = 140
   Dim nPosicionY As Integer = 80

   Dim nTipCamDolar As Decimal = 0
   Dim nMontoTotal As Decimal = 0
   Dim bNoMostrarMensaje As Boolean = False
   ''' <summary>
   ''' Set once CargarParamISO has loaded the parameters for this company, deposit and register, so
   ''' later calls skip the reload. Liberar resets it to False.
   ''' </summary>
   Dim bParamISO As Boolean = False

   Dim bApBD As Boolean

   ''' <summary>
   ''' ProcesarTarjeta and ImprimirVoucher translate these values into the one-letter operation
   ''' codes of the message row: V, A, E, D, C, F, G and T. CargarRespuesta maps letters back the
   ''' same way. TALink is set only after ProcesarTALink and has no letter in those mappings.
   ''' </summary>
   Public Enum TIPO_OPERACION
      ConsultaTarjeta = 0
      AcreditarPunto = 1
      AnulAcreditarPunto = 2
      DevAcreditarPunto = 3
      CanjePunto = 4
      AnulCanjePunto = 5
      DevCanjePunto = 6
      Cierre = 7
      TALink = 8
   End Enum

   ''' <summary>
   ''' CargarRespuesta sets OffLinea when the reply's Modo column is "F" and OnLinea otherwise.
   ''' AutorizacionManual is true only for OffLinea.
   ''' </summary>
   Public Enum TIPO_MODOOPERACION
      OnLinea = 1
      OffLinea = 2
   End Enum

   ''' <summary>
   ''' The numeric values are what the server receives, as zero-padded two-digit text. 81 is sent as
   ''' "81".
   ''' </summary>
   Public Enum TIPO_MODOLECTURA
      LecMANUAL = 1
      LecBANDA = 2
      LecCHIP = 5
      LecCOMELECTRONICO = 81
   End Enum

   ''' <summary>
   ''' Assigned straight to the Moneda column of the message row, so 0 and 1 are what the server
   ''' sees.
   ''' </summary>
   Public Enum TIPO_MONEDA
      Pesos = 0
      Dolares = 1
   End Enum

   Public Enum TIPO_IMPRESORA
      Serial = 0
      Paralela = 1
      Windows = 2
   End Enum

   Public Enum MODELO_IMPRESORA
      ESPUnROYO = 1
      ESPDosROYOS = 3
      ESPUnROYOComprimido = 4
      ESTANDAR = 10
   End Enum

   Public Enum TIPO_IMP_DESTINO
      Impresora = 0
      Texto = 2
      Lista = 3
   End Enum

   ''' <summary>
   ''' Written to cLibBase.ComProcesa. It changes the prefix Respuesta adds to failures, whether
   ''' CargarParamISO loads parameters, and whether BorrarCajaLectura deletes the stored read.
   ''' </summary>
   Public Enum COMP_PROCESA
      ComTAPunto = 1
      ComTALink = 2
   End Enum

   ''' <summary>
   ''' Filled by cLibLeer and exposed through ParTarjeta. The code here reads the
   ''' Cons/Acred/CanjeIngManual flags, which decide whether an entry without TrackII is allowed. It
   ''' also reads AcredOFF, and copies IdTarjeta, IDConcentrador, Nombre and TipoTarjeta into the
   ''' message row.
   ''' </summary>
   Public Structure TParamTarjeta
      Private oReservado As Object
      Public Consulta As Boolean
      Public ConsCI As Boolean
      Public ConsCVC As Boolean
      Public ConsIngManual As Boolean
      Public Acreditar As Boolean
      Public AcredAnulacion As Boolean
      Public AcredDevolucion As Boolean
      Public AcredCI As Boolean
      Public AcredCVC As Boolean
      Public AcredIngManual As Boolean
      Public AcredOFF As Boolean
      Public AcredImprimir As Boolean
      Public AcredDatosFac As Boolean
      Public AcredDatosUsu As Boolean
      Public Canje As Boolean
      Public CanjeAnulacion As Boolean
      Public CanjeDevolcion As Boolean
      Public CanjeCI As Boolean
      Public CanjeCVC As Boolean
      Public CanjeIngManual As Boolean
      Public CanjeOFF As Boolean
      Public CanjeImprimir As Boolean
      Public IDConcentrador As Integer
      Public IdTarjeta As Integer
      Public Nombre As String
      Public Control As Boolean
      Public IngPIN As Boolean
      Public CodAutorizNro As Boolean
      Public TipoTarjeta As Short
      Public MontMIN As Decimal
      Public MontMAX As Decimal
   End Structure

   ''' <summary>
   ''' Builds only the base library object. Properties that reach cLibPunto or cLibLeer need
   ''' IniciarComponente or a processing method to have run first.
   ''' </summary>
   Public Sub New()

      IniciarLibBase()

   End Sub

   Public Property Componente() As Boolean
      Get
         Return cLibBase.Componente
      End Get
      Set(ByVal Value As Boolean)
         cLibBase.Componente = Value
      End Set
   End Property

   Public Property ApWEB() As Boolean
      Get
         Return cLibBase.ApWEB
      End Get
      Set(ByVal Value As Boolean)
         cLibBase.ApWEB = Value
      End Set
   End Property

   Public Property ApBD() As Boolean
      Get
         Return cLibBase.ApBD
      End Get
      Set(ByVal Value As Boolean)
         cLibBase.ApBD = Value
      End Set
   End Property

   Public Property HabConfig() As Boolean
      Get
         Return cLibBase.HabConfig
      End Get
      Set(ByVal Value As Boolean)
         cLibBase.HabConfig = Value
      End Set
   End Property

   Public WriteOnly Property Servidor() As String
      Set(ByVal Value As String)
         cLibBase.Servidor = Value
      End Set
   End Property

   Public WriteOnly Property BaseDatos() As String
      Set(ByVal Value As String)
         cLibBase.BaseDato = Value
      End Set
   End Property

   Public WriteOnly Property Usuario() As String
      Set(ByVal Value As String)
         cLibBase.Usuario = Value
      End Set
   End Property

   Public WriteOnly Property Password() As String
      Set(ByVal Value As String)
         cLibBase.Clave = Value
      End Set
   End Property

   Public WriteOnly Property StringConexion() As String
      Set(ByVal Value As String)
         cLibBase.StringConexion = Value
      End Set
   End Property

   Public Property RutaUDL() As String
      Get
         Return cLibBase.RutaUDL
      End Get
      Set(ByVal Value As String)
         cLibBase.RutaUDL = Value
      End Set
   End Property

   Public Property DireccionIP() As String
      Get
         Return cLibBase.IpDestino
      End Get
      Set(ByVal Value As String)
         cLibBase.IpDestino = Value
      End Set
   End Property

   Public Property Empresa() As String
      Get
         ' Truncates to 6 characters on both read and write, so "ABCDEFGH" is stored and returned
         ' as "ABCDEF".
         Empresa = Mid(cLibBase.Empresa, 1, 6)
      End Get
      Set(ByVal Value As String)
         cLibBase.Empresa = Mid(Value, 1, 6)
      End Set
   End Property

   Public Property Deposito() As String
      Get
         Return Mid(cLibBase.Deposito, 1, 6)
      End Get
      Set(ByVal Value As String)
         ' Converts to a number, zero-pads to six digits, then keeps the first six characters.
         ' "12" becomes "000012", and "1234567" becomes "123456". Non-numeric text such as "abc"
         ' gives "000000" through Val.
         cLibBase.Deposito = Mid(Format(Val(Value), "000000"), 1, 6)
      End Set
   End Property

   Public Property Caja() As String
      Get
         Return Mid(cLibBase.Caja, 1, 3)
      End Get
      Set(ByVal Value As String)
         ' Same normalisation as Deposito, with three digits. "7" becomes "007", and "12" becomes
         ' "012".
         cLibBase.Caja = Mid(Format(Val(Value), "000"), 1, 3)
      End Set
   End Property

   Public Property NroLocal() As String
      Get
         Return Mid(sNroLocal, 1, 6)
      End Get
      Set(ByVal Value As String)
         ' Sent as CodComercio by ProcesarTALink.
         sNroLocal = Mid(Value, 1, 6)
      End Set
   End Property

   Public ReadOnly Property PPPuerto() As Integer
      Get
         ' Throws a null reference until IniciarLibPunto has created cLibPunto.
         Return cLibPunto.PPPuerto
      End Get
   End Property

   Public ReadOnly Property PPModelo() As Integer
      Get
         Return cLibPunto.PPModelo
      End Get
   End Property

   ' *********************************************
   ' Datos de Lectura y Proceso de Tarjeta Punto
   ' *********************************************
   Public Property Operacion() As TIPO_OPERACION
      Get
         Return nOperacion
      End Get
      Set(ByVal Value As TIPO_OPERACION)
         nOperacion = Value
      End Set
   End Property

   Public Property IdTarjeta() As Short
      Get
         Return nIdTarjeta
      End Get
      Set(ByVal Value As Short)
         nIdTarjeta = Value
      End Set
   End Property

   Public Property IdConcentrador() As Short
      Get
         Return nIDConcentrador
      End Get
      Set(ByVal Value As Short)
         nIDConcentrador = Value
      End Set
   End Property

   Public ReadOnly Property ParTarjeta() As TParamTarjeta
      Get
         ' Returns the parameters loaded for the last card found by cLibLeer.BuscoTarjeta.
         Return cLibLeer.ParTarjeta
      End Get
   End Property

   Public Property Tarjeta() As String
      Get
         Return Mid(sTarjeta, 1, 20)
      End Get
      Set(ByVal Value As String)
         sTarjeta = Mid(Value, 1, 20)
      End Set
   End Property

   Public Property Titular() As String
      Get
         Return Mid(sTitular, 1, 40)
      End Get
      Set(ByVal Value As String)
         ' Written to both cLibLeer and the local field. The value sent to the server comes from
         ' cLibLeer, while the getter returns the local copy.
         cLibLeer.Titular = Mid(Value, 1, 40)
         sTitular = Mid(Value, 1, 40)
      End Set
   End Property

   Public Property NroTarjeta() As String
      Get
         ' Returns the masked number from cLibPunto.MascaraNroTarjeta, cut to 20 characters. Any
         ' failure in masking, including cLibPunto not being built yet, yields an empty string
         ' instead of an exception.
         Dim sTarjetaMask As String = ""

         Try

            sTarjetaMask = cLibPunto.MascaraNroTarjeta(sNroTarjeta)

         Catch ex As Exception
         End Try

         Return Mid(sTarjetaMask, 1, 20)
      End Get
      Set(ByVal Value As String)
         ' Stored in cLibLeer as well, because ProcesarTarjeta validates and sends
         ' cLibLeer.NroTarjeta rather than the local field.
         cLibLeer.NroTarjeta = Mid(Value, 1, 20)
         sNroTarjeta = Mid(Value, 1, 20)
      End Set
   End Property

   Public Property Vencimiento() As String
      Get
         ' The getter never returns the stored expiry. The setter keeps only the first four
         ' characters, in cLibLeer.
         Return "****"
      End Get
      Set(ByVal Value As String)
         cLibLeer.Vencimiento = Mid(Value, 1, 4)
      End Set
   End Property

   Public WriteOnly Property TrackI() As String
      Set(ByVal Value As String)
         ' ProcesarTarjeta treats a non-empty TrackII as a card read, not a manual entry.
         cLibLeer.TrackI = Value
      End Set
   End Property

   Public WriteOnly Property TrackII() As String
      Set(ByVal Value As String)
         cLibLeer.TrackII = Value
      End Set
   End Property

   Public WriteOnly Property BandaTarjeta() As String
      Set(ByVal Value As String)
         ' Failures setting the raw band, such as cLibLeer not being built yet, are swallowed, so
         ' the value is silently lost in that case.
         Try

            cLibLeer.BandaTarjeta = Value

         Catch ex As Exception
         End Try
      End Set
   End Property

   ''' <summary>
   ''' Id of the stored read saved by GrabarCajaLectura. A positive value lets ProcesarTarjeta
   ''' reload the band with LeerRegistroBanda when no track or number was given.
   ''' </summary>
   Public Property BandaTarjetaId() As Integer
      Get
         Return cLibLeer.BandaTarjetaId
      End Get
      Set(ByVal Value As Integer)
         Try

            cLibLeer.BandaTarjetaId = Value

         Catch ex As Exception
         End Try
      End Set
   End Property

   Public Property CI() As String
      Get
         Return Mid(sCI, 1, 12)
      End Get
      Set(ByVal Value As String)
         ' Kept to 12 characters here. ProcesarTarjeta also removes dashes before sending, so
         ' "1234567-8" goes out as "12345678".
         sCI = Mid(Value, 1, 12)
      End Set
   End Property

   Public Property UsuarioCI() As String
      Get
         Return Mid(sUsuarioCI, 1, 12)
      End Get
      Set(ByVal Value As String)
         sUsuarioCI = Mid(Value, 1, 12)
      End Set
   End Property

   Public WriteOnly Property CVC() As String
      Set(ByVal Value As String)
         sCVC = Value
      End Set
   End Property

   Public Property Plan() As Short
      Get
         Return nPlan
      End Get
      Set(ByVal Value As Short)
         nPlan = Value
      End Set
   End Property

   Public Property TipoPlan() As Short
      Get
         Return nTipoPlan
      End Get
      Set(ByVal Value As Short)
         nTipoPlan = Value
      End Set
   End Property

   Public Property PlanVenta() As Integer
      Get
         Return nTarjetaPlan
      End Get
      Set(ByVal Value As Integer)
         nTarjetaPlan = Value
      End Set
   End Property

   Public WriteOnly Property ComProcesa() As COMP_PROCESA
      Set(ByVal Value As COMP_PROCESA)
         ' ProcesarTarjeta, LeerTarjeta, RealizarConsulta, ProcesarCierre and ProcesarTALink set
         ' this themselves, so a value set here is overwritten by those calls.
         cLibBase.ComProcesa = Value
      End Set
   End Property

   Public ReadOnly Property PlanVentaTexto() As String
      Get
         ' Only returns the empty string it starts with.
         Dim sPlanVenta As String = ""

         Try

         Catch ex As Exception
         End Try

         Return sPlanVenta
      End Get
   End Property

   Public Property Cuotas() As Short
      Get
         Return nCuota
      End Get
      Set(ByVal Value As Short)
         nCuota = Value
      End Set
   End Property

   Public Property Monto() As Decimal
      Get

         Return nMonto

      End Get
      Set(ByVal Value As Decimal)
         Try

            ' Rounds to two decimals with the default midpoint-to-even rule, so 10.005 becomes
            ' 10.00 and 10.015 becomes 10.02.
            nMonto = Math.Round(Value, 2)

         Catch ex As Exception
            nMonto = 0
         End Try
      End Set
   End Property

   Public Property MontoSinImp() As Decimal
      Get

         ' Shares the nMonto field with Monto, so setting either property replaces the other.
         Return nMonto

      End Get
      Set(ByVal Value As Decimal)
         Try

            nMonto = Math.Round(Value, 2)

         Catch ex As Exception
            nMonto = 0
         End Try
      End Set
   End Property

   Public Property MontoImp() As Decimal
      Get

         Return nMontoImp

      End Get
      Set(ByVal Value As Decimal)
         Try

            nMontoImp = Math.Round(Value, 2)

         Catch ex As Exception
            nMontoImp = 0
         End Try
      End Set
   End Property

   Public Property MontoAcred() As Decimal
      Get

         Return nMontoAcred

      End Get
      Set(ByVal Value As Decimal)
         Try

            nMontoAcred = Math.Round(Value, 2)

         Catch ex As Exception
            nMontoAcred = 0
         End Try
      End Set
   End Property

   Public ReadOnly Property MontoAcredEmp() As Decimal
      Get
         ' Filled only from the AcredEmp column of a reply by CargarRespuesta.
         Return nMontoAcredEmp
      End Get
   End Property

   Public Property Puntos() As Decimal
      Get
         Return nPuntos
      End Get
      Set(ByVal Value As Decimal)
         Try

            nPuntos = Math.Round(Value, 2)

         Catch ex As Exception
            nPuntos = 0
         End Try
      End Set
   End Property

   Public Property PorcDescuento() As Decimal
      Get
         Return nPorcDesc
      End Get
      Set(ByVal Value As Decimal)
         Try

            nPorcDesc = Math.Round(Value, 2)

         Catch ex As Exception
            nPorcDesc = 0
         End Try
      End Set
   End Property

   Public Property PorcDesc() As Decimal
      Get
         ' Same backing field as PorcDescuento. The two names are interchangeable.
         Return nPorcDesc
      End Get
      Set(ByVal Value As Decimal)
         Try

            nPorcDesc = Math.Round(Value, 2)

         Catch ex As Exception
            nPorcDesc = 0
         End Try
      End Set
   End Property

   Public Property MontoTotal() As Decimal
      Get

         Return nMontoTotal

      End Get
      Set(ByVal Value As Decimal)
         Try

            nMontoTotal = Math.Round(Value, 2)

         Catch ex As Exception
            nMontoTotal = 0
         End Try
      End Set
   End Property

   Public Property Moneda() As TIPO_MONEDA
      Get
         Return nMoneda
      End Get
      Set(ByVal Value As TIPO_MONEDA)
         nMoneda = Value
      End Set
   End Property

   Public Property TipCamDolar() As Decimal
      Get
         Return nTipCamDolar
      End Get
      Set(ByVal Value As Decimal)
         nTipCamDolar = Value
      End Set
   End Property

   Public Property Fecha() As Date
      Get
         ' A Date left unset has year 1. IniciarVariables replaces it with the current time, and
         ' ProcesarTALink sends this value as the message date.
         Return dFecha
      End Get
      Set(ByVal Value As Date)
         dFecha = Value
      End Set
   End Property

   Public Property Hora() As String
      Get
         Return sHora
      End Get
      Set(ByVal Value As String)
         ' Sent as the message time only by ProcesarTALink. The other operations send the current
         ' time and overwrite this from the reply.
         sHora = Value
      End Set
   End Property

   Public ReadOnly Property FechaCierre() As Date
      Get
         Return dFechaCierre
      End Get
   End Property

   Public Property TipoDocumento() As String
      Get
         Return Mid(sTipoDocumento, 1, 2)
      End Get
      Set(ByVal Value As String)
         sTipoDocumento = Mid(Value, 1, 2)
      End Set
   End Property

   ''' <summary>
   ''' Returns the value built by NroFactura, which is 12 characters wide.
   ''' </summary>
   Public Function NroFacturaSerie() As String
      Return Mid(sNroFactura, 1, 12)
   End Function

   Public Sub NroFactura(ByVal Serie As String, ByVal Numero As String)

      ' With a series, the 2-character series and the 10-character number are each left-padded
      ' with spaces. Serie "A" with Numero "1234" gives " A" plus six spaces and "1234". Without a
      ' series the number is padded to 12.
      If Trim(Serie) <> "" Then
         sNroFactura = Mid(Serie, 1, 2).PadLeft(2, " ") & Mid(Numero, 1, 10).PadLeft(10, " ")
      Else
         sNroFactura = Mid(Numero, 1, 12).PadLeft(12, " ")
      End If

   End Sub

   Public Property NroDocumento() As String
      Get
         Return Mid(sNroDocumento, 1, 9)
      End Get
      Set(ByVal Value As String)
         sNroDocumento = Mid(Value, 1, 9)
      End Set
   End Property

   Public Property NroDocOriginal() As String
      Get
         Return Mid(sNroDocOriginal, 1, 9)
      End Get
      Set(ByVal Value As String)
         sNroDocOriginal = Mid(Value, 1, 9)
      End Set
   End Property

   Public Property DocumentoOriginal() As String
      Get
         ' Alias of NroDocOriginal over the same field. ProcesarTarjeta sends its first nine
         ' characters as NroDocOriginal.
         Return Mid(sNroDocOriginal, 1, 9)
      End Get
      Set(ByVal Value As String)
         sNroDocOriginal = Mid(Value, 1, 9)
      End Set
   End Property

   Public Property Modo() As TIPO_MODOOPERACION
      Get
         Return nModo
      End Get
      Set(ByVal Value As TIPO_MODOOPERACION)
         nModo = Value
      End Set
   End Property

   Public Property Manual() As Boolean
      Get
         Return bManual
      End Get
      Set(ByVal Value As Boolean)
         bManual = Value
      End Set
   End Property

   Public Property ModoLectura() As TIPO_MODOLECTURA
      Get
         Return nModoLectura
      End Get
      Set(ByVal Value As TIPO_MODOLECTURA)
         nModoLectura = Value
      End Set
   End Property

   Public ReadOnly Property TextoImpresion() As String
      Get
         Return cLibPunto.TextoImpresion
      End Get
   End Property

   Public ReadOnly Property ModoLecturaTexto() As String
      Get
         ' Only LecMANUAL gives "Manual". Chip and electronic-commerce reads also report "Banda".
         Select Case nModoLectura
            Case TIPO_MODOLECTURA.LecMANUAL
               Return "Manual"
            Case TIPO_MODOLECTURA.LecBANDA
               Return "Banda"
            Case Else
               Return "Banda"
         End Select
      End Get
   End Property

   Public ReadOnly Property AutorizacionManual() As Boolean
      Get
         Return nModo = TAPunto.TIPO_MODOOPERACION.OffLinea
      End Get
   End Property

   Public ReadOnly Property LecturaManual() As Boolean
      Get
         Return bManual
      End Get

   End Property

   Public Property Aprobado() As Boolean
      Get
         Return bAprobado
      End Get
      Set(ByVal Value As Boolean)
         bAprobado = Value
      End Set
   End Property

   Public Property Autorizacion() As String
      Get
         Return Mid(sAutorizacion, 1, 6)
      End Get
      Set(ByVal Value As String)
         sAutorizacion = Mid(Value, 1, 6)
      End Set
   End Property

   Public Property CodRespuesta() As String
      Get
         Return Mid(sCodRespuesta, 1, 2)
      End Get
      Set(ByVal Value As String)
         sCodRespuesta = Mid(Value, 1, 2)
      End Set
   End Property

   Public Property Respuesta() As String
      Get
         ' Failed results get a prefix naming the active component, "TALink - " or "TAPunto - ".
         ' The total is cut to 100 characters, so a long message loses its tail rather than its
         ' prefix.
         If Not bAprobado Then

            If IsNothing(cLibBase) Then
               Return Mid(sRespuesta, 1, 100)
            Else

               If cLibBase.ComProcesa = TAPunto.COMP_PROCESA.ComTALink Then
                  Return Mid("TALink - " & sRespuesta, 1, 100)
               Else
                  Return Mid("TAPunto - " & sRespuesta, 1, 100)
               End If

            End If
         Else
            Return Mid(sRespuesta, 1, 100)
         End If

      End Get
      Set(ByVal Value As String)
         sRespuesta = Mid(Value, 1, 100)
      End Set
   End Property

   Public Property Intervencion() As String
      Get
         Return sIntervencion
      End Get
      Set(ByVal Value As String)
         sIntervencion = Value
      End Set
   End Property

   Public Property TextoAdicional() As String
      Get
         Return Mid(sTextoAdicional, 1, 100)
      End Get
      Set(ByVal Value As String)
         sTextoAdicional = Mid(Value, 1, 100)
      End Set
   End Property

   Public Property CodComercio() As String
      Get
         Return Mid(sCodComercio, 1, 15)
      End Get
      Set(ByVal Value As String)
         sCodComercio = Mid(Value, 1, 15)
      End Set
   End Property

   Public Property IDTerminal() As String
      Get
         Return Mid(sIdTerminal, 1, 8)
      End Get
      Set(ByVal Value As String)
         sIdTerminal = Mid(Value, 1, 8)
      End Set
   End Property

   Public Property Ticket() As String
      Get
         ' The number is turned into text and cut to its first four characters. Ticket 12345 reads
         ' back as "1234".
         Return Mid(Trim(nTicket), 1, 4)
      End Get
      Set(ByVal Value As String)
         ' Val keeps only the leading numeric part, so "12A" stores 12 and "A12" stores 0.
         nTicket = Val(Value)
      End Set
   End Property

   Public Property Lote() As String
      Get
         ' Same as Ticket with three characters. Lote 1234 reads back as "123".
         Return Mid(Trim(nLote), 1, 3)
      End Get
      Set(ByVal Value As String)
         nLote = Val(Value)
      End Set
   End Property

   Public Property TransPunto() As Integer
      Get
         Return nTransaccion
      End Get
      Set(ByVal Value As Integer)
         nTransaccion = Value
      End Set
   End Property

   Public Property Secuencia() As Integer
      Get
         Return nSecId
      End Get
      Set(ByVal Value As Integer)
         nSecId = Value
      End Set
   End Property

   Public Property TransPend() As Integer
      Get
         Return nTransPend
      End Get
      Set(ByVal Value As Integer)
         nTransPend = Value
      End Set
   End Property

   Public Property NoMostrarMensaje() As Boolean
      Get
         Return bNoMostrarMensaje
      End Get
      Set(ByVal Value As Boolean)
         bNoMostrarMensaje = Value
      End Set
   End Property

   ' *********************************
   ' Impresion de Resultado Operacion
   ' *********************************
   Public Property PosicionX() As Integer
      Get
         Return nPosicionX
      End Get
      Set(ByVal Value As Integer)
         nPosicionX = Value
      End Set
   End Property

   Public Property PosicionY() As Integer
      Get
         Return nPosicionY
      End Get
      Set(ByVal Value As Integer)
         nPosicionY = Value
      End Set
   End Property

   Public Property Imprime() As Boolean
      Get
         Return cLibBase.Imprime
      End Get
      Set(ByVal Value As Boolean)
         cLibBase.Imprime = Value
      End Set
   End Property

   Public Property TipoImpDestino() As TIPO_IMP_DESTINO
      Get
         Return cLibBase.TipoImpDestino
      End Get
      Set(ByVal Value As TIPO_IMP_DESTINO)
         cLibBase.TipoImpDestino = Value
      End Set
   End Property

   Public Property TipoImpresora() As TIPO_IMPRESORA
      Get
         Return cLibBase.TipoImpresora
      End Get
      Set(ByVal Value As TIPO_IMPRESORA)
         cLibBase.TipoImpresora = Value
      End Set
   End Property

   Public Property NombreImpresora() As String
      Get
         Return cLibBase.NombreImpresora
      End Get
      Set(ByVal Value As String)
         cLibBase.NombreImpresora = Value
      End Set
   End Property

   Public Property ModeloImpresora() As MODELO_IMPRESORA
      Get
         Return cLibBase.ModImpresora
      End Get
      Set(ByVal Value As MODELO_IMPRESORA)
         cLibBase.ModImpresora = Value
      End Set
   End Property

   Public Property Copias() As Short
      Get
         Return cLibBase.Copias
      End Get
      Set(ByVal Value As Short)
         cLibBase.Copias = Value
      End Set
   End Property

   Public Property Comercio() As String
      Get
         Return cLibBase.Comercio
      End Get
      Set(ByVal Value As String)
         cLibBase.Comercio = Value
      End Set
   End Property

   Public Property DirTel() As String
      Get
         Return cLibBase.DirTel
      End Get
      Set(ByVal Value As String)
         cLibBase.DirTel = Value
      End Set
   End Property

   Public Property RucComercio() As String
      Get
         Return cLibBase.RUC
      End Get
      Set(ByVal Value As String)
         cLibBase.RUC = Value
      End Set
   End Property

   ' *****************************************
   ' Establece Restricciones de Modificacion
   ' *****************************************
   Public Property ModificarPlan() As Boolean
      Get
         Return bModificarPlan
      End Get
      Set(ByVal Value As Boolean)
         bModificarPlan = Value
      End Set
   End Property

   Public Property ModificarCuota() As Boolean
      Get
         Return bModificarCuota
      End Get
      Set(ByVal Value As Boolean)
         bModificarCuota = Value
      End Set
   End Property

   Public Property ModificarMonto() As Boolean
      Get
         Return bModificarMonto
      End Get
      Set(ByVal Value As Boolean)
         bModificarMonto = Value
      End Set
   End Property

   Public Property ModificarMoneda() As Boolean
      Get
         Return bModificarMoneda
      End Get
      Set(ByVal Value As Boolean)
         bModificarMoneda = Value
      End Set
   End Property

   Public Property ModificarOperacion() As Boolean
      Get
         Return bModificarOperacion
      End Get
      Set(ByVal Value As Boolean)
         bModificarOperacion = Value
      End Set
   End Property

   Public Property AutorizarManual() As Boolean
      Get
         Return bAutorizarManual
      End Get
      Set(ByVal Value As Boolean)
         bAutorizarManual = Value
      End Set
   End Property

   Private Sub IniciarLibBase()

      ' Creates the base object only once. Repeated calls from the constructor and from each
      ' processing method keep the existing configuration.
      If IsNothing(cLibBase) Then cLibBase = New TAPuntoLCliente.TAPLibBase

   End Sub

   Private Sub IniciarLibPunto()

      ' Order matters: the reader is built on cLibPunto, which is built on cLibBase, and cCaja
      ' uses cLibBase's NadDato. Each object is created only if still missing.
      If IsNothing(cLibPunto) Then cLibPunto = New TAPuntoLCliente.TAPLibPunto(cLibBase)
      If IsNothing(cLibLeer) Then cLibLeer = New TAPLeerTarjeta(cLibPunto)
      If IsNothing(cCaja) Then cCaja = New clsCaja(cLibBase.NadDato)

   End Sub

   Private Sub CargarParamISO()

      Try

         ' Parameters are loaded only for the TAPunto component. Under TALink the method does
         ' nothing, not even clearing the print text.
         If cLibBase.ComProcesa <> COMP_PROCESA.ComTALink Then

            cLibPunto.TextoImpresion = ""

            If Not bParamISO Then

               ' Parameters are keyed by company, deposit and register. If any of them is blank
               ' the load is skipped and bParamISO stays False, so a later call retries.
               If cLibBase.Empresa.Trim = "" Then Exit Sub
               If cLibBase.Deposito.Trim = "" Then Exit Sub
               If cLibBase.Caja.Trim = "" Then Exit Sub

               cLibPunto.CargarParamISO(cLibBase.Empresa, cLibBase.Deposito, cLibBase.Caja)

               bParamISO = True

            End If

         End If


      Catch ex As Exception
         ' Errors do not reach the caller. They only replace sRespuesta, and bParamISO stays
         ' False.
         sRespuesta = "ERROR al Cargar Parametros - " & ex.GetBaseException.Message
      End Try

   End Sub

   ''' <summary>
   ''' SolPropiedad True skips every use of cLibLeer, which lets processing methods reset the
   ''' response fields before IniciarLibPunto has created the reader. The response defaults to "N1",
   ''' not approved, until a reply replaces it.
   ''' </summary>
   Private Sub IniciarVariables(ByVal SolPropiedad As Boolean)

      If Not SolPropiedad Then

         ' With no band read and no stored read id, the entry is treated as manual. Outside web
         ' mode the reader is started through cLibLeer.
         If Not cLibLeer.LecturaBanda AndAlso cLibLeer.BandaTarjetaId < 1 Then
            If Not cLibBase.ApWEB Then cLibLeer.IniciarLeerTarjeta()
            bManual = True
            nModoLectura = TIPO_MODOLECTURA.LecMANUAL
         End If

      End If

      sCodRespuesta = "N1"
      sRespuesta = "TransPunto No Aprobada"
      sTextoAdicional = ""
      sAutorizacion = ""
      bAprobado = False
      sCodComercio = ""
      sIdTerminal = ""
      nTransPend = 0
      nTransaccion = 0

      ' A Date variable always passes IsDate, so the year check is what replaces an unset value
      ' (year 1) with the current time.
      If Not IsDate(dFecha) Then dFecha = Now()
      If dFecha.Year = 1 Then dFecha = Now()

      If Not IsDate(dFechaCierre) Then dFechaCierre = Now()
      If dFechaCierre.Year = 1 Then dFechaCierre = Now()

   End Sub

   ''' <summary>
   ''' Appends a 2-digit payment code followed by the amount text, left-padded with zeros to at
   ''' least 12 characters. FormaPago "1" gives "01" at the start of the entry. The buffer is sent
   ''' inside the C59 field and cleared after each operation.
   ''' </summary>
   Public Sub FormaPagoMonto(ByVal FormaPago As String, ByVal Monto As Decimal)

      sFormaPagoMonto = sFormaPagoMonto & Format(Val(Mid(FormaPago, 1, 2)), "00") & (cLibBase.DecimalTXT(Monto, 2).PadLeft(12, "0"))

   End Sub

   Public Sub RubroMonto(ByVal CodigoRubro As String, ByVal Monto As Decimal)

      ' Appends a 3-digit category code and a zero-padded amount. CodigoRubro "5" gives "005". The
      ' buffer is sent as C57 only by ProcesarTALink.
      sRubroMonto = sRubroMonto & Format(Val(Mid(CodigoRubro, 1, 3)), "000") & (cLibBase.DecimalTXT(Monto, 2).PadLeft(12, "0"))

   End Sub

   ''' <summary>
   ''' Turns a reader outcome into a code: 0 failure with sError set, 1 card read and validated, 2
   ''' F1 chosen for manual entry, 3 escape. Failures jump to Liberar to release a chip card.
   ''' Success, F1 and escape skip it through Salir.
   ''' </summary>
   Private Function DevuelveValorBanda(ByVal sDevuelve As String, ByVal sLinea As String, ByVal bPPad As Boolean, ByRef sError As String) As Integer

      Dim nRetorna As Integer = 0
      Dim bBanda As Boolean

      Try

         ' Clears any band from a previous read so that a failed read leaves nothing behind.
         cLibLeer.BandaTarjeta = ""

         Select Case sDevuelve
            Case "ESCAPE"
               nRetorna = 3
            Case "F1"
               nRetorna = 2
               cLibLeer.BandaTarjeta = "F1"
               nModoLectura = TIPO_MODOLECTURA.LecMANUAL

            Case "BANDA", "CHIP"

               bBanda = True
               bManual = False
               nModoLectura = TIPO_MODOLECTURA.LecBANDA

               ' Terminal type 9 provides the tracks through cLibLeer.TagID. Other types parse the
               ' tracks out of sLinea with TrackTarjeta.
               If cLibPunto.TipoTerminal = 9 Then

                  If sDevuelve = "CHIP" Then
                     cLibLeer.BandaTarjeta = "CHIP"
                  Else
                     cLibLeer.BandaTarjeta = cLibLeer.TagID.Banda
                  End If

                  cLibLeer.TrackI = cLibLeer.TagID.TrackI
                  cLibLeer.TrackII = cLibLeer.TagID.TrackII

                  ' TrackII is required for validation, so an empty TrackII ends the read as a
                  ' failure and the user is asked to retry.
                  If cLibLeer.TrackII = "" Then
                     sError = "ERROR en Lectura de Tarjeta - ReIntente"
                     GoTo Liberar
                  End If

               Else
                  ' Lector eTec
                  If Not cLibLeer.TrackTarjeta(sLinea, bBanda, sError) Then GoTo Liberar

               End If

               ' After the tracks are parsed, the card number must exist for this company and
               ' deposit. Its expiry is then normalised with TrackFechaTarjeta and checked by
               ' ValidaFechaTarjeta, which also sets sError on failure.
               If cLibLeer.DatoTarjeta(sError) Then

                  If Not cLibLeer.BuscoTarjeta(cLibLeer.NroTarjeta, cLibBase.Empresa, cLibBase.Deposito) Then
                     sError = "ERROR - Tarjeta No Valida"
                     GoTo Liberar
                  Else
                     cLibLeer.Vencimiento = cLibLeer.TrackFechaTarjeta(cLibLeer.ParTarjeta.IdTarjeta, cLibLeer.Vencimiento)
                  End If

                  If Not cLibLeer.ValidaFechaTarjeta(cLibLeer.ParTarjeta.IDConcentrador, cLibLeer.Vencimiento, sError) Then GoTo Liberar

                  ' Si No Es Ingreso Manual, No se Configuro Lectura de la Banda en ENTER
                  If Not bPPad And Not bBanda Then
                     sError = "Comunicarse con Soporte Ejemplo, Lector sin Enter configurado"
                     GoTo Liberar
                  End If

                  nRetorna = 1

               Else
                  GoTo Liberar
               End If

         End Select

      Catch ex As Exception
         ' An exception still releases the chip through Liberar and returns 0.
         sError = "ERROR Leer Tarjeta - " & ex.GetBaseException.Message
         GoTo Liberar
      End Try

      GoTo Salir

Liberar:

      cLibLeer.LiberarTarjetaCHIP()

Salir:


      Return nRetorna

   End Function

   ''' <summary>
   ''' Initialises the base library first and stops with code "96" if it fails. On success it builds
   ''' the card objects and loads parameters. Returns True only when the whole sequence finished
   ''' without an exception.
   ''' </summary>
   Public Function IniciarComponente() As Boolean

      Dim bRetorna As Boolean = False

      Try

         IniciarLibBase()

         If Not cLibBase.IniciarTAPunto Then
            sCodRespuesta = "96"
            sRespuesta = "ERROR al Iniciar TA-Punto"
            Exit Function
         End If

         IniciarLibPunto()
         CargarParamISO()

         bRetorna = True

      Catch ex As Exception
         sRespuesta = "ERROR al Iniciar Componente - " & ex.GetBaseException.Message
         sCodRespuesta = "N1"
      End Try

      Return bRetorna

   End Function

   ''' <summary>
   ''' Processes a band string supplied by the caller instead of showing the reader form. It clears
   ''' the previous read, both in memory and in the stored register record, before parsing the new
   ''' one.
   ''' </summary>
   Public Function LeerBanda(ByVal Banda As String) As Boolean

      Dim bRetorna As Boolean = False

      Dim nOpe As Integer
      Dim sError As String = ""

      sRespuesta = ""
      ' "99" stays as the code unless an exception sets "96". A successful read does not change
      ' it.
      sCodRespuesta = "99"

      Try

         cLibLeer.PerBanda = False
         cLibLeer.LimpiarBanda()

         IniciarVariables(False)

         ' Deletes the stored read of this register before saving a new one.
         cCaja.BorrarCajaLectura(cLibBase.Empresa, cLibBase.Caja)

         nOpe = DevuelveValorBanda("BANDA", Banda, False, sError)

         If nOpe = 1 Then

            sTarjeta = cLibLeer.ParTarjeta.Nombre
            nIdTarjeta = cLibLeer.ParTarjeta.IdTarjeta
            sTitular = cLibLeer.Titular
            sNroTarjeta = cLibLeer.NroTarjeta

            cLibLeer.LecturaBanda = True
            ' Saves the raw band and keeps its id. ProcesarTarjeta can then reload the band from
            ' storage when the caller passes only BandaTarjetaId.
            cLibLeer.BandaTarjetaId = cLibPunto.GrabarCajaLectura(cLibLeer.BandaTarjeta)

            bRetorna = True

         Else
            ' F1 marks the read as done but returns False, so the caller must supply the card data
            ' by hand. Escape (code 3) falls to the last branch, where sError is still empty.
            If nOpe = 2 Then
               cLibLeer.LecturaBanda = True
               bRetorna = False
            Else
               sRespuesta = sError
            End If
         End If

      Catch ex As Exception

         ' Clears the reader and the accumulated invoice data, then deletes the stored read, so a
         ' failed read leaves nothing for the next operation.
         LiberarVariables()
         BorrarCajaLectura()

         bRetorna = False

         If sError = "" Then
            sRespuesta = "ERROR al Leer Banda - " & ex.GetBaseException.Message
         Else
            sRespuesta = sError
         End If

         sCodRespuesta = "96"
      End Try

      Return bRetorna

   End Function

   Public Function LeerTarjeta() As Boolean

      Dim bRetorna As Boolean = False
      Dim nOpe As Integer
      Dim sError As String

      sRespuesta = ""
      sCodRespuesta = "99"

      Try

         ' Reading a card always switches to the TAPunto component. That also makes
         ' BorrarCajaLectura act on failure.
         cLibBase.ComProcesa = TAPunto.COMP_PROCESA.ComTAPunto

         cLibLeer.PerBanda = False
         cLibLeer.LimpiarBanda()

         IniciarVariables(False)

         cCaja.BorrarCajaLectura(cLibBase.Empresa, cLibBase.Caja)

         ' The modal form fills Proceso, Banda and PPad. DevuelveValorBanda then interprets them
         ' using the same libraries passed in CargarLib.
         Dim fLee As frmLeeTarjeta
         fLee = New frmLeeTarjeta
         fLee.CargarLib(cLibPunto, cLibLeer)
         fLee.Monto = nMonto
         fLee.Moneda = nMoneda
         fLee.QLee = frmLeeTarjeta.Tipo_Leer.Tarjeta
         fLee.ShowDialog()

         nOpe = DevuelveValorBanda(fLee.Proceso.ToUpper, fLee.Banda, fLee.PPad, sError)
         fLee.Dispose()

         ' Code 0 becomes an exception, so the Catch block reports it with code "96" and clears
         ' the read. Escape (3) returns False with an empty message.
         If nOpe = 0 Then Throw New Exception(sError)

         If nOpe = 1 Then

            sTarjeta = cLibLeer.ParTarjeta.Nombre
            nIdTarjeta = cLibLeer.ParTarjeta.IdTarjeta
            sTitular = cLibLeer.Titular
            sNroTarjeta = cLibLeer.NroTarjeta

            cLibLeer.LecturaBanda = True
            cLibLeer.BandaTarjetaId = cLibPunto.GrabarCajaLectura(cLibLeer.BandaTarjeta)

            bRetorna = True

         Else
            If nOpe = 2 Then
               cLibLeer.LecturaBanda = True
               bRetorna = False
            End If
         End If

      Catch ex As Exception

         LiberarVariables()
         BorrarCajaLectura()

         bRetorna = False

         sRespuesta = "ERROR al Leer Tarjeta - " & ex.GetBaseException.Message
         sCodRespuesta = "96"

      End Try

      Return bRetorna

   End Function


   ' *********************************************
   ' Realiza Consulta de Puntos de Tarjeta
   ' *********************************************
   Public Sub RealizarConsulta()

      Dim fProceso As frmTAPunto
      Dim bRet As Boolean = False

      ' Balance query through the interactive frmTAPunto dialog. The result is left in the
      ' properties by that form, and the Finally block logs CodRespuesta and Respuesta.
      bAprobado = False

      Try

         GrabarLog("RealizarConsulta", "Inicio Proceso")

         IniciarLibBase()
         cLibBase.ComProcesa = TAPunto.COMP_PROCESA.ComTAPunto
         ' Reset without touching cLibLeer, which may not exist yet. After IniciarLibPunto the
         ' full reset runs a second time, this time also deciding manual versus band reading.
         IniciarVariables(True)

         If Not ValidarDatosGenerales() Then Exit Sub

         ' The result of the base initialisation is not checked here, unlike in ProcesarCierre and
         ' ProcesarTarjeta.
         cLibBase.IniciarTAPunto()
         IniciarLibPunto()

         CargarParamISO()

         IniciarVariables(False)

         fProceso = New frmTAPunto
         fProceso.CargarLib(Me, cLibPunto, cLibBase, cLibLeer)
         fProceso.ShowDialog()
         fProceso.Dispose()

         If nOperacion = TIPO_OPERACION.ConsultaTarjeta Then
            cLibLeer.PerBanda = True
         End If

      Catch ex As Exception
         bAprobado = False
         ' Unlike the other processing methods, errors here are shown in a message box instead of
         ' only being stored in Respuesta.
         MsgBox("ERROR al Iniciar TA-Punto - " & ex.GetBaseException.Message, MsgBoxStyle.Critical)
      Finally
         LiberarVariables()
         GrabarLog("RealizarConsulta", CodRespuesta & "-" & Respuesta)
      End Try

   End Sub

   ' ****************************************
   ' Realiza el Proceso de Cierre
   ' ****************************************
   Public Function ProcesarCierre() As Boolean

      ' Runs the terminal closing. Without a dialog it sends a "T" message and returns whether the
      ' server accepted it. With a dialog it hands the message to frmEstadoCierre and returns
      ' True. An exception sets code "96" and returns the default False.
      Dim nVecesEspera As Integer
      Dim drMen As DataRow
      Dim dtTar As DataTable
      Dim clsTar As clsTarjeta

      Try

         IniciarLibBase()
         cLibBase.ComProcesa = TAPunto.COMP_PROCESA.ComTAPunto
         IniciarVariables(True)

         If Not ValidarDatosGenerales() Then Return False

         If cLibBase.IniciarTAPunto = False Then
            sCodRespuesta = "96"
            sRespuesta = "ERROR al Iniciar TA-Punto"
            Return False
         End If

         IniciarLibPunto()
         IniciarVariables(False)

         CargarParamISO()

         clsTar = New clsTarjeta(cLibBase.NadDato)

         ' When a card id was given, its concentrator id is looked up in the card table. With no
         ' match, or no card id, the previous nIDConcentrador is sent.
         If nIdTarjeta > 0 Then
            dtTar = clsTar.ConsTarjeta("", "")
            dtTar.DefaultView.RowFilter = "TarId = " & nIdTarjeta
            If dtTar.DefaultView.Count > 0 Then
               nIDConcentrador = dtTar.DefaultView(0).Item("ConId")
            End If
         End If

         drMen = NadISO.CrearEstructura

         drMen.Item("Empresa") = cLibBase.Empresa
         drMen.Item("Deposito") = cLibBase.Deposito
         drMen.Item("Caja") = cLibBase.Caja
         drMen.Item("IDConcentrador") = nIDConcentrador
         drMen.Item("Operacion") = "T"
         drMen.Item("Fecha") = Now()
         drMen.Item("Hora") = Format(Now(), "HH:mm:ss")
         drMen.Item("Lote") = 0

         If bNoMostrarMensaje Then

            ' Polls the connection once per second. nVecesEspera is set back to 0 only on
            ' connection, so it reads 0 afterwards only if connected. Without a connection the
            ' loop makes 11 one-second waits, counting 0 through 10, and ends with the value 10.
            nVecesEspera = 0

            While True

               Threading.Thread.Sleep(1000)

               If cLibBase.TcpConectado Then
                  nVecesEspera = 0
                  Exit While
               Else
                  If nVecesEspera = 10 Then Exit While
               End If

               nVecesEspera = nVecesEspera + 1

            End While


            If nVecesEspera = 0 Then

               If cLibPunto.ProcesarCierre(drMen) Then

                  sRespuesta = drMen.Item("Respuesta")
                  sCodRespuesta = drMen.Item("CodRespuesta")
                  ' The lot number assigned by the server is kept and returned through Lote.
                  nLote = Fto.CTInt(drMen.Item("Lote"))

                  Return True
               Else

                  sRespuesta = drMen.Item("Respuesta")
                  sCodRespuesta = drMen.Item("CodRespuesta")
                  nLote = 0

                  Return False

               End If

            Else

               ' No message is sent when the connection never came up, and sCodRespuesta keeps the
               ' value set by IniciarVariables.
               sRespuesta = "No se pudo Establecer Conexion con Servidor TA-Punto Gateway"
               Return False

            End If

         Else

            frmCr = New frmEstadoCierre
            frmCr.CargarLib(Me, cLibPunto, cLibBase)
            frmCr.StartPosition = FormStartPosition.CenterScreen
            ' The dialog receives the already-built message row and does the sending itself.
            frmCr.drMen = drMen
            frmCr.ShowDialog()
            frmCr.Dispose()

            Return True

         End If

      Catch ex As Exception
         sCodRespuesta = "96"
         sRespuesta = "ERROR al Iniciar TA-Punto - " & ex.GetBaseException.Message
      Finally
         frmCr = Nothing
      End Try

   End Function

   ' ********************************
   ' Procesa Operacion de la Tarjeta
   ' ********************************
   Public Function ProcesarTarjeta() As Boolean

      ' Main card operation. It finds the card data, validates it, builds the message row, sends
      ' it through cLibPunto.ProcesarTarjeta and loads the reply with CargarRespuesta. Every exit
      ' by GoTo SalirProceso also leaves the Try, so the Finally block always releases the reader
      ' and sets the return value from bAprobado.
      bAprobado = False

      Dim bRetorna As Boolean = False

      Dim drMen As DataRow
      Dim bOfflineAut As Boolean = False
      Dim sOperacion As String
      Dim sNroDocOri As String
      Dim sError As String

      Try

         GrabarLog("ProcesarTarjeta", "Inicio Proceso")

         IniciarLibBase()
         cLibBase.ComProcesa = TAPunto.COMP_PROCESA.ComTAPunto
         ' The reset runs without touching cLibLeer. Unlike ProcesarCierre, this method never
         ' calls IniciarLibPunto, so cLibLeer and cLibPunto must already exist from
         ' IniciarComponente or an earlier read.
         IniciarVariables(True)

         If Not ValidarDatosGenerales() Then GoTo SalirProceso
         If Not ValidarDatosTransaccion() Then GoTo SalirProceso
         If Not cLibBase.IniciarTAPunto Then
            sCodRespuesta = "96"
            sRespuesta = "ERROR al Iniciar TA-Punto"
            GoTo SalirProceso
         End If

         CargarParamISO()

         ' Operation codes sent to the server. The same letters are mapped back after the reply.
         Select Case nOperacion
            Case TIPO_OPERACION.ConsultaTarjeta
               sOperacion = "V"
            Case TIPO_OPERACION.AcreditarPunto
               sOperacion = "A"
            Case TIPO_OPERACION.CanjePunto
               sOperacion = "C"
            Case TIPO_OPERACION.DevCanjePunto
               sOperacion = "G"
            Case TIPO_OPERACION.AnulCanjePunto
               sOperacion = "F"
            Case TIPO_OPERACION.Cierre
               sOperacion = "T"
            Case TIPO_OPERACION.DevAcreditarPunto
               sOperacion = "D"
            Case TIPO_OPERACION.AnulAcreditarPunto
               sOperacion = "E"
         End Select

         ' PerBanda stays True only for a balance query. The Finally block skips BorrarCajaLectura
         ' for that operation, so the stored card read survives and can be reused by the next
         ' operation.
         cLibLeer.PerBanda = False

         If nOperacion = TIPO_OPERACION.ConsultaTarjeta Then
            cLibLeer.PerBanda = True
         End If

         sNroDocOri = Mid(sNroDocOriginal, 1, 9)

         ' Starts as manual. Each source of track data found below switches it to band or chip.
         nModoLectura = TIPO_MODOLECTURA.LecMANUAL

         ' LecturaBanda is false when no read was done through LeerBanda or LeerTarjeta. The card
         ' then comes from data the caller set: a raw band, the tracks, the number, or only a
         ' stored read id.
         If Not cLibLeer.LecturaBanda Then

            ' No se Ingreso Manualmente
            If Trim(cLibLeer.BandaTarjeta) <> "" Then
               nModoLectura = TIPO_MODOLECTURA.LecBANDA

               If Not cLibLeer.TrackTarjeta(cLibLeer.BandaTarjeta, False, sError) Then
                  sRespuesta = "ERROR - Banda Magnetica no Valida"

                  GoTo SalirProceso

               End If

            End If

            If Trim(cLibLeer.TrackII) <> "" Then nModoLectura = TIPO_MODOLECTURA.LecBANDA

            ' Only a stored read id is available. In web mode the band is reloaded for any
            ' operation. Otherwise it is reloaded only for balance queries and crediting
            ' operations, and redemption operations fall through to the number check below.
            If Trim(cLibLeer.BandaTarjeta) = "" AndAlso Trim(cLibLeer.TrackII) = "" AndAlso Trim(cLibLeer.NroTarjeta) = "" AndAlso cLibLeer.BandaTarjetaId > 0 Then

               If ApWEB Then

                  cLibLeer.BandaTarjeta = cLibPunto.LeerRegistroBanda(cLibLeer.BandaTarjetaId)

                  If cLibLeer.BandaTarjeta = "" Then

                     sRespuesta = "ERROR - Registro de Banda Tarjeta NO Vigente"

                     GoTo SalirProceso

                  End If

                  If Not cLibLeer.TrackTarjeta(cLibLeer.BandaTarjeta, True, sError) Then

                     sRespuesta = "ERROR - Banda Magnetica no Valida"

                     GoTo SalirProceso

                  End If

                  nModoLectura = TIPO_MODOLECTURA.LecBANDA

               Else

                  Select Case nOperacion

                     Case TIPO_OPERACION.ConsultaTarjeta, TIPO_OPERACION.AcreditarPunto, TIPO_OPERACION.AnulAcreditarPunto, TIPO_OPERACION.DevAcreditarPunto

                        If cLibLeer.BandaTarjetaId > 0 Then

                           cLibLeer.BandaTarjeta = cLibPunto.LeerRegistroBanda(cLibLeer.BandaTarjetaId)

                           If cLibLeer.BandaTarjeta = "" Then

                              sRespuesta = "ERROR - Registro de Banda Tarjeta NO Vigente"

                              GoTo SalirProceso

                           End If

                           If Not cLibLeer.TrackTarjeta(cLibLeer.BandaTarjeta, False, sError) Then

                              sRespuesta = "ERROR - Banda Magnetica no Valida"

                              GoTo SalirProceso

                           End If

                           nModoLectura = TIPO_MODOLECTURA.LecBANDA

                        End If
                  End Select
               End If

            End If

         Else

            ' F1 means the reader dialog was left for manual entry, which is not accepted once a
            ' read has been recorded.
            If cLibLeer.BandaTarjeta = "F1" Then

               sRespuesta = "ERROR - Opcion F1 No Valida al Procesar Tarjeta"

               GoTo SalirProceso

            End If

            ' Terminal type 9 takes the tracks from TagID and reports a chip read when TagID says
            ' so. Other terminals parse the raw band.
            If cLibPunto.TipoTerminal = 9 Then

               cLibLeer.TrackI = cLibLeer.TagID.TrackI
               cLibLeer.TrackII = cLibLeer.TagID.TrackII

               If cLibLeer.TagID.LecturaCHIP Then
                  nModoLectura = TIPO_MODOLECTURA.LecCHIP
               Else
                  If Trim(cLibLeer.TrackII) <> "" Then nModoLectura = TIPO_MODOLECTURA.LecBANDA
               End If

            Else

               If Trim(cLibLeer.BandaTarjeta) <> "" Then
                  nModoLectura = TIPO_MODOLECTURA.LecBANDA
                  If Not cLibLeer.TrackTarjeta(cLibLeer.BandaTarjeta, False, sError) Then

                     sRespuesta = "ERROR - Banda Magnetica no Valida"

                     GoTo SalirProceso

                  End If
               End If

               If Trim(cLibLeer.TrackII) <> "" Then nModoLectura = TIPO_MODOLECTURA.LecBANDA

            End If

         End If

         ' With TrackII present, the card number and other data are taken from the tracks. Without
         ' it, the number set by the caller is used as is.
         If Trim(cLibLeer.TrackII) <> "" Then
            If Not cLibLeer.DatoTarjeta(sError) Then
               sRespuesta = "ERROR - TrackII Incorrecto"
               GoTo SalirProceso
            End If
         End If

         If Trim(cLibLeer.NroTarjeta) = "" Then
            sRespuesta = "ERROR - Nro Tarjeta No Valido"
            GoTo SalirProceso
         End If

         ' Loads ParTarjeta for this card, company and deposit. That result supplies the ids, the
         ' manual-entry flags and the expiry handling used below.
         If Not cLibLeer.BuscoTarjeta(cLibLeer.NroTarjeta, cLibBase.Empresa, cLibBase.Deposito) Then
            sRespuesta = "ERROR - Tarjeta No Valida"
            GoTo SalirProceso
         Else
            cLibLeer.Vencimiento = cLibLeer.TrackFechaTarjeta(cLibLeer.ParTarjeta.IdTarjeta, cLibLeer.Vencimiento)
         End If

         If Not cLibLeer.ValidaFechaTarjeta(cLibLeer.ParTarjeta.IDConcentrador, cLibLeer.Vencimiento, sError) Then
            sRespuesta = sError
            GoTo SalirProceso
         End If

         ' An empty TrackII counts as manual entry, and each group of operations has its own
         ' permission flag. Credit and credit return use AcredIngManual, redemption and its return
         ' use CanjeIngManual, and a balance query uses ConsIngManual. Cancellations are not
         ' checked here.
         If (nOperacion = TIPO_OPERACION.AcreditarPunto Or nOperacion = TIPO_OPERACION.DevAcreditarPunto) Then
            If Not cLibLeer.ParTarjeta.AcredIngManual And Trim(cLibLeer.TrackII) = "" Then
               sRespuesta = "Ingreso Manual No Permitido para esta Tarjeta"

               GoTo SalirProceso

            End If
         End If

         If (nOperacion = TIPO_OPERACION.CanjePunto Or nOperacion = TIPO_OPERACION.DevCanjePunto) Then
            If Not cLibLeer.ParTarjeta.CanjeIngManual And Trim(cLibLeer.TrackII) = "" Then
               sRespuesta = "Ingreso Manual No Permitido para esta Tarjeta"

               GoTo SalirProceso

            End If
         End If

         If (nOperacion = TIPO_OPERACION.ConsultaTarjeta) Then
            If Not cLibLeer.ParTarjeta.ConsIngManual And Trim(cLibLeer.TrackII) = "" Then
               sRespuesta = "Ingreso Manual No Permitido para esta Tarjeta"

               GoTo SalirProceso

            End If
         End If

         drMen = NadISO.CrearEstructura

         drMen.Item("Empresa") = cLibBase.Empresa
         drMen.Item("Caja") = cLibBase.Caja
         drMen.Item("Deposito") = cLibBase.Deposito

         drMen.Item("Fecha") = Now()
         drMen.Item("Hora") = Format(Now(), "HH:mm:ss")

         drMen.Item("Modo") = "L"

         drMen.Item("Operacion") = sOperacion

         drMen.Item("Moneda") = nMoneda
         drMen.Item("Monto") = nMonto
         drMen.Item("MontoAcred") = nMontoAcred
         drMen.Item("Puntos") = nPuntos

         drMen.Item("IdTarjeta") = cLibLeer.ParTarjeta.IdTarjeta
         drMen.Item("IDConcentrador") = cLibLeer.ParTarjeta.IDConcentrador
         drMen.Item("Tarjeta") = cLibLeer.ParTarjeta.Nombre
         drMen.Item("TipoTarjeta") = cLibLeer.ParTarjeta.TipoTarjeta
         drMen.Item("TrackI") = cLibLeer.TrackI
         drMen.Item("TrackII") = cLibLeer.TrackII
         drMen.Item("Titular") = cLibLeer.Titular
         drMen.Item("NroTarjeta") = cLibLeer.NroTarjeta
         drMen.Item("Vencimiento") = cLibLeer.Vencimiento
         drMen.Item("CVV") = sCVC
         ' Dashes are removed before truncating, so more digits fit in the 12 characters.
         drMen.Item("CI") = Mid(Replace(sCI, "-", ""), 1, 12)
         drMen.Item("UsuCI") = Mid(Replace(sUsuarioCI, "-", ""), 1, 12)
         drMen.Item("TipoPlan") = nTipoPlan
         drMen.Item("Plan") = nPlan
         drMen.Item("Cuotas") = nCuota

         ' Sent as "1" or "0". In IniciarVariables, bManual becomes true when there was no band
         ' read and no stored read id.
         drMen.Item("Manual") = IIf(bManual, "1", "0")

         drMen.Item("NroDocumento") = ""
         drMen.Item("NroDocOriginal") = sNroDocOri
         drMen.Item("IDTarjetaPlan") = nTarjetaPlan
         ' The first digit of the terminal type followed by "4". Type 9 sends "94".
         drMen.Item("TipoTerminal") = Mid(Format(Val(cLibPunto.TipoTerminal), "0"), 1, 1) & "4"

         drMen.Item("ModoLectura") = Mid(Format(Val(nModoLectura), "00"), 1, 2)

         ' Datos Adicionales para Documento 59
         drMen.Item("InfAdicionalC59") = ""

         Select Case nOperacion

            ' Only crediting operations carry invoice data. The 2-digit document type, the
            ' 12-character invoice and the payment entries are joined and cut to 210 characters.
            ' With 14-character payment entries, 14 of them fit after the 14 leading characters.
            Case TIPO_OPERACION.AcreditarPunto, TIPO_OPERACION.AnulAcreditarPunto, TIPO_OPERACION.DevAcreditarPunto
               ' Es Acreditacion de Puntos 
               drMen.Item("InfAdicionalC59") = Mid(Format(Val(sTipoDocumento), "00") & (sNroFactura.PadLeft(12, " ")) & sFormaPagoMonto, 1, 210)
         End Select

         ' Waits up to five half-second pauses, about 2.5 seconds, for the connection. DoEvents
         ' keeps the calling window responsive. The message is sent whether or not the connection
         ' came up.
         Dim Segs As Integer = 1

         While True

            If cLibBase.TcpConectado Then
               Exit While
            Else
               Application.DoEvents()
               Threading.Thread.Sleep(500)
               If Segs = 5 Then Exit While
               Segs = Segs + 1
            End If

         End While

         cLibPunto.ProcesarTarjeta(drMen)

         ' Se Realizo Lectura desde Chip
         bOfflineAut = cLibLeer.ProcesarRespuestaCHIP(drMen)

         ' The server reply can carry a different operation letter. The cancellation and return
         ' letters replace nOperacion before the reply is loaded.
         Select Case drMen.Item("Operacion")
            Case "E"
               nOperacion = TIPO_OPERACION.AnulAcreditarPunto
            Case "D"
               nOperacion = TIPO_OPERACION.DevAcreditarPunto
            Case "F"
               nOperacion = TIPO_OPERACION.AnulCanjePunto
            Case "G"
               nOperacion = TIPO_OPERACION.DevCanjePunto
         End Select

         If Not bOfflineAut AndAlso drMen.Item("CodRespuesta") <> "N1" AndAlso cLibLeer.ParTarjeta.AcredOFF AndAlso Not cLibBase.ApWEB Then

            ' No se Pudo Conectar o Si Hubo Problemas al Acreditar Puntos
            If bAutorizarManual Then

            Else

            End If

         End If

         ' Copies approval, codes, amounts and card data from the reply into the fields behind the
         ' public properties.
         CargarRespuesta(drMen)

      Catch ex As Exception
         bAprobado = False
         sCodRespuesta = "96"
         sRespuesta = ex.GetBaseException.Message
      Finally

         ' The reader is always released. The stored card read is kept only after a balance query,
         ' so a later operation can use the same card.
         LiberarVariables()

         If nOperacion <> TAPunto.TIPO_OPERACION.ConsultaTarjeta Then BorrarCajaLectura()

         bRetorna = bAprobado

         GrabarLog("ProcesarTarjeta", CodRespuesta & "-" & Respuesta)

      End Try

SalirProceso:

      Return bRetorna

   End Function

   ''' <summary>
   ''' Sends a TALink operation ("L"). It carries the amount, tax amount, category totals (C57),
   ''' invoice data (C59), sequence id and local number. Unlike ProcesarTarjeta no card is read, and
   ''' the date and time come from the Fecha and Hora properties.
   ''' </summary>
   Public Function ProcesarTALink() As Boolean

      bAprobado = False

      Dim bRetorna As Boolean = False
      Dim drMen As DataRow
      Dim sOperacion As String

      Try

         GrabarLog("ProcesarTALink", "Inicio Proceso")

         IniciarLibBase()
         cLibBase.ComProcesa = TAPunto.COMP_PROCESA.ComTALink
         ' Switches to TALink before initialising, so CargarParamISO skips parameter loading. The
         ' return value of IniciarComponente is ignored.
         IniciarComponente()

         IniciarVariables(True)
         If Not ValidarDatosGenerales() Then GoTo SalirProceso

         sOperacion = "L"

         drMen = NadISO.CrearEstructura

         drMen.Item("Empresa") = cLibBase.Empresa
         drMen.Item("Caja") = cLibBase.Caja
         drMen.Item("Deposito") = cLibBase.Deposito

         drMen.Item("Fecha") = dFecha
         drMen.Item("Hora") = sHora
         drMen.Item("Modo") = "L"

         drMen.Item("Operacion") = sOperacion

         drMen.Item("Moneda") = nMoneda
         drMen.Item("Monto") = nMonto
         drMen.Item("MontoImp") = nMontoImp

         drMen.Item("UsuCI") = Mid(Replace(sUsuarioCI, "-", ""), 1, 12)
         drMen.Item("InfAdicionalC57") = sRubroMonto
         ' Same C59 layout as in ProcesarTarjeta, always sent here whatever the operation.
         drMen.Item("InfAdicionalC59") = Mid(Format(Val(sTipoDocumento), "00") & (sNroFactura.PadLeft(12, " ")) & sFormaPagoMonto, 1, 210)

         drMen.Item("SecId") = nSecId
         drMen.Item("CodComercio") = sNroLocal

         Dim Segs As Integer = 1

         ' Same bounded wait of about 2.5 seconds as in ProcesarTarjeta. The message is sent
         ' afterwards in either case.
         While True

            If cLibBase.TcpConectado Then
               Exit While
            Else
               Application.DoEvents()
               Threading.Thread.Sleep(500)

               If Segs = 5 Then Exit While
               Segs = Segs + 1
            End If

         End While

         cLibPunto.ProcesarTALink(drMen)

         ' Set before the reply is loaded. The reply's "L" letter matches none of the cases in
         ' CargarRespuesta, so TALink stays as the operation.
         nOperacion = TIPO_OPERACION.TALink

         CargarRespuesta(drMen)

      Catch ex As Exception
         bAprobado = False
         sCodRespuesta = "96"
         sRespuesta = ex.GetBaseException.Message
      Finally
         ' The log is written before LiberarVariables clears the invoice buffers. The return value
         ' is the approval state in every case, including an early validation exit.
         GrabarLog("ProcesarTALink", CodRespuesta & "-" & Respuesta)
         LiberarVariables()
         bRetorna = bAprobado
      End Try

SalirProceso:

      Return bRetorna

   End Function

   ''' <summary>
   ''' Columns read with Fto.CNullStr or Fto.CTInt, or checked with IsDBNull, may be null. The
   ''' others are converted directly under Option Strict Off, so they must hold values. Closing
   ''' replies ("T") update only the shared response fields, not amounts or card data.
   ''' </summary>
   Private Sub CargarRespuesta(ByVal drMen As DataRow)

      If IsNothing(drMen) Then Exit Sub

      nTransPend = drMen.Item("IdTarjetaOFF")
      nTransaccion = drMen.Item("Transaccion")
      bAprobado = drMen.Item("Aprobado")
      sRespuesta = drMen.Item("Respuesta")
      sIntervencion = drMen.Item("RRN")
      sCodRespuesta = drMen.Item("CodRespuesta")

      dFecha = drMen.Item("Fecha")
      sHora = drMen.Item("Hora")

      sAutorizacion = Fto.CNullStr(drMen.Item("Autorizacion"))
      sTextoAdicional = Fto.CNullStr(drMen.Item("TextoAdicional"))

      nTicket = Fto.CTInt(drMen.Item("Ticket"))
      nLote = Fto.CTInt(drMen.Item("Lote"))

      sIdTerminal = Fto.CNullStr(drMen.Item("IdTerminal"))
      sCodComercio = Fto.CNullStr(drMen.Item("CodComercio"))

      ' Amounts are taken from the reply, so values adjusted by the server replace what the caller
      ' sent.
      If drMen.Item("Operacion") <> "T" Then

         nMonto = drMen.Item("Monto")
         nMontoImp = drMen.Item("MontoImp")
         nMontoAcred = drMen.Item("MontoAcred")
         nMontoAcredEmp = drMen.Item("AcredEmp")
         nPuntos = drMen.Item("Puntos")
         nPorcDesc = drMen.Item("PorcDesc")
         nMoneda = drMen.Item("Moneda")

         Select Case drMen.Item("Operacion")
            Case "A"
               nOperacion = TIPO_OPERACION.AcreditarPunto
            Case "E"
               nOperacion = TIPO_OPERACION.AnulAcreditarPunto
            Case "F"
               nOperacion = TIPO_OPERACION.AnulCanjePunto
            Case "C"
               nOperacion = TIPO_OPERACION.CanjePunto
            Case "T"
               nOperacion = TIPO_OPERACION.Cierre
            Case "V"
               nOperacion = TIPO_OPERACION.ConsultaTarjeta
            Case "D"
               nOperacion = TIPO_OPERACION.DevAcreditarPunto
            Case "G"
               nOperacion = TIPO_OPERACION.DevCanjePunto
         End Select

         nModo = TIPO_MODOOPERACION.OnLinea
         If drMen.Item("Modo") = "F" Then nModo = TIPO_MODOOPERACION.OffLinea

         bManual = drMen.Item("Manual")

         sNroTarjeta = drMen.Item("NroTarjeta")
         ' A null holder becomes an empty string instead of failing the conversion.
         sTitular = IIf(IsDBNull(drMen.Item("Titular")), "", drMen.Item("Titular"))

         nCuota = drMen.Item("Cuotas")
         nPlan = drMen.Item("Plan")
         nTipoPlan = drMen.Item("TipoPlan")
         nTarjetaPlan = drMen.Item("IDTarjetaPlan")
         sCI = drMen.Item("CI")
         sTarjeta = drMen.Item("Tarjeta")

         ' The two-digit text is turned back into the enum value: "05" becomes LecCHIP.
         nModoLectura = Val(drMen.Item("ModoLectura"))

      End If

   End Sub

   ' ******************************************
   ' Realiza Confirmacion Off Line Contado
   ' ******************************************
   Public Function ConfirmarTransaccion() As Boolean

      ' Confirms a pending transaction held by nTransPend, using NroDocumento and the current
      ' transaction number. It does not initialise cLibPunto, so an earlier call must have created
      ' it. Returns the approval directly from inside the Try. Validation failures return False
      ' through SalirProceso.
      bAprobado = False

      Dim bRetorna As Boolean = False
      Dim drMen As DataRow

      Try

         GrabarLog("ConfirmarTransaccion", "Inicio Proceso")

         ' Confirma Transaccion Offline de Tarjeta Punto
         If nTransPend < 1 Then
            sRespuesta = "Debe Especificarse TransPunto Pendiente a Confirmar"
            sCodRespuesta = "N1"
            GoTo SalirProceso
         End If

         IniciarLibBase()

         If Not ValidarDatosGenerales() Then GoTo SalirProceso

         If Trim(sNroDocumento) = "" Then
            sRespuesta = "Debe Especificarse Nro de Documento"
            sCodRespuesta = "N1"
            GoTo SalirProceso
         End If

         ' The document is cut to nine characters before sending, matching the NroDocumento
         ' property.
         sNroDocumento = Mid(sNroDocumento, 1, 9)

         drMen = NadISO.CrearEstructura

         drMen.Item("Empresa") = cLibBase.Empresa
         drMen.Item("Deposito") = cLibBase.Deposito
         drMen.Item("Caja") = cLibBase.Caja

         drMen.Item("IDConcentrador") = nIDConcentrador
         drMen.Item("Fecha") = Now()
         drMen.Item("Hora") = Format(Now(), "HH:mm:ss")

         drMen.Item("NroDocumento") = sNroDocumento
         drMen.Item("Transaccion") = nTransaccion

         drMen.Item("IdTarjetaOFF") = nTransPend

         cLibPunto.ConfirmarTarjeta(drMen)

         bAprobado = drMen.Item("Aprobado")

         ' On approval the response fields are left as they were. Only a rejection copies the
         ' reply's code and message.
         If Not drMen.Item("Aprobado") Then
            sCodRespuesta = drMen.Item("CodRespuesta")
            sRespuesta = drMen.Item("Respuesta")
         End If

         Return bAprobado

      Catch ex As Exception
         bAprobado = False
         sCodRespuesta = "96"
         sRespuesta = ex.GetBaseException.Message
      Finally
         GrabarLog("ConfirmarTransaccion", CodRespuesta & "-" & Respuesta)
      End Try

SalirProceso:

      Return bRetorna

   End Function

   ' *******************************************
   ' Realizar Imprimir Voucher de Transaccion
   ' *******************************************
   Public Function ImprimirTransaccion() As Boolean

      ' Prints the voucher of the last approved transaction, found by the transaction id or the
      ' pending id. It returns False with a message when printing is off, when not approved, or
      ' when no record is found.
      Dim bRetorna As Boolean = False
      Dim drTra As DataRow

      Try

         cLibPunto.TextoImpresion = ""

         If Not cLibBase.Imprime Then
            sRespuesta = "No esta Configurado la Opcion de Impresion"
            GoTo SalirProceso
         End If

         If bAprobado Then

            ' Both ids below 1 means nothing identifies the transaction. One valid id is enough.
            If nTransPend < 1 And nTransaccion < 1 Then
               sRespuesta = "Debe Especificarse TransPunto a Imprimir"
               GoTo SalirProceso
            End If

            ' Uses the Empresa property, which is cut to six characters.
            drTra = cLibPunto.ConsultaTransaccionId(Empresa, nTransaccion, nTransPend)

            If Not IsNothing(drTra) Then

               cLibPunto.ImprimirTicket(drTra)
               bRetorna = True

            Else
               sRespuesta = "No Existe TransPunto para Datos Epecificados"
            End If

         Else
            sRespuesta = "Transaccion en Proceso No esta Aprobada"
         End If

      Catch ex As Exception
         sRespuesta = "ERROR al Imprimir Transaccion - " & ex.GetBaseException.Message
      End Try

SalirProceso:
      Return bRetorna

   End Function

   ' ***********************************************
   ' Realiza Proceso de Re-Impresion de Transaccion
   ' ***********************************************
   Public Function ReImprimirTransaccion() As Boolean

      Dim bRetorna As Boolean = False

      Try

         cLibPunto.TextoImpresion = ""

         If cLibBase.Imprime Then
            ' Asks cLibPunto to reprint with type "C" and concentrator 0. The method returns
            ' cLibPunto's result.
            bRetorna = cLibPunto.ReImprimirTicket("C", 0)
         Else
            sRespuesta = "No esta Configurado la Opcion de Impresion"
         End If

      Catch ex As Exception
         sRespuesta = "ERROR al ReImprimir Transaccion - " & ex.GetBaseException.Message
      End Try

      Return bRetorna

   End Function

   ''' <summary>
   ''' Reprints closing vouchers. With no card id it reprints once per concentrator in the card
   ''' table. With a positive card id it reprints only for that card's concentrator. It returns True
   ''' whenever printing is enabled, even if nothing matched.
   ''' </summary>
   Public Function ReImprimirCierre() As Boolean

      Dim bRet As Boolean = False
      Dim dt As DataTable
      Dim Con As Integer
      Dim dr As DataRowView

      Try

         cLibPunto.TextoImpresion = ""

         If cLibBase.Imprime Then

            dt = cLibPunto.ConsultaTarjeta()
            ' Sorting by concentrator groups equal ids together, so comparing each row with the
            ' previous id reprints each one once. Ids 1, 1, 2 give two reprints, for 1 and 2. Con
            ' starts at 0, so a concentrator id of 0 is never reprinted.
            dt.DefaultView.Sort = "ConId"

            Con = 0

            For Each dr In dt.DefaultView

               If nIdTarjeta = 0 Then

                  If Con <> dr.Row("ConId") Then

                     Con = dr.Row("ConId")

                     cLibPunto.ReImprimirTicket("T", Con)

                  End If

               Else

                  If nIdTarjeta > 0 Then

                     If nIdTarjeta = dr.Row("TarId") Then
                        Con = dr.Row("ConId")
                        cLibPunto.ReImprimirTicket("T", Con)
                        Exit For
                     End If

                  End If

               End If

            Next

            bRet = True
         Else
            sRespuesta = "No esta Configurado la Opcion de Impresion"
         End If

      Catch ex As Exception
         sRespuesta = "ERROR al ReImprimir Transaccionr - " & ex.GetBaseException.Message
      End Try

      Return bRet

   End Function

   ' ******************************************
   ' Realiza Imprimir Voucher de Transaccion
   ' ******************************************
   Public Function ImprimirVoucher(ByVal NroDocumento As String, ByVal Operacion As TIPO_OPERACION) As Boolean

      ' Reprints a voucher found by register, document number and operation letter. An operation
      ' without a letter, which here is only TALink, sets code "99" and returns False.
      Dim bRetorna As Boolean = False
      Dim drTra As DataRow
      Dim sTipoOperacion As String

      Try

         cLibPunto.TextoImpresion = ""

         If Not cLibBase.Imprime Then
            sRespuesta = "No esta Configurado la Opcion de Impresion"
            GoTo SalirProceso
         End If

         Select Case Operacion
            Case TIPO_OPERACION.AcreditarPunto
               sTipoOperacion = "A"
            Case TIPO_OPERACION.AnulAcreditarPunto
               sTipoOperacion = "E"
            Case TIPO_OPERACION.AnulCanjePunto
               sTipoOperacion = "F"
            Case TIPO_OPERACION.CanjePunto
               sTipoOperacion = "C"
            Case TIPO_OPERACION.Cierre
               sTipoOperacion = "T"
            Case TIPO_OPERACION.ConsultaTarjeta
               sTipoOperacion = "V"
            Case TIPO_OPERACION.DevAcreditarPunto
               sTipoOperacion = "D"
            Case TIPO_OPERACION.DevCanjePunto
               sTipoOperacion = "G"
            Case Else
               sCodRespuesta = "99"
               sRespuesta = "ERROR en Tipo de Documento Especificado"
               GoTo SalirProceso
         End Select

         drTra = cLibPunto.ConsultaTransaccion(cLibBase.Empresa, cLibBase.Caja, NroDocumento, sTipoOperacion)

         If Not IsNothing(drTra) Then
            cLibPunto.ImprimirTicket(drTra)
            bRetorna = True
         Else
            sRespuesta = "No Existe TransPunto para Datos Epecificados"
         End If

      Catch ex As Exception
         sRespuesta = "ERROR al Imprimir Voucher - " & ex.GetBaseException.Message
      End Try

SalirProceso:

      Return bRetorna

   End Function

   ' **********************************************************
   ' Imprime Voucher de Cierre con Monto de Acreditacion
   ' **********************************************************
   Public Function ImprimirVoucherCierre(ByVal Empresa As String, ByVal Deposito As String, ByVal Caja As String, ByVal IdTarjeta As Short, ByVal Moneda As TIPO_MONEDA, ByVal Lote As Integer) As Boolean

      ' Prints the closing summary for the given company, deposit, register, card, currency and
      ' lot. Returns False without a message when printing is disabled.
      Dim bRet As Boolean = False

      Try

         cLibPunto.TextoImpresion = ""

         If Not cLibBase.Imprime Then
            Exit Function
         End If

         bRet = cLibPunto.ImprimirCierre(Empresa, Deposito, Caja, IdTarjeta, Moneda, Lote)

      Catch ex As Exception
         sCodRespuesta = "96"
         sRespuesta = ex.GetBaseException.Message
      End Try

      Return bRet

   End Function

   ''' <summary>
   ''' Checks only run when the object is used as a component. Otherwise every call passes. Deposit
   ''' and register must be numeric text. The setters' Val-and-pad formatting already makes them
   ''' numeric once set, while unset values fail the check.
   ''' </summary>
   Private Function ValidarDatosGenerales() As Boolean

      Dim bRetorna As Boolean = True

      If Not cLibBase.Componente Then  '{componente directo}
         Return bRetorna
      End If

      bRetorna = False

      If Trim(cLibBase.Empresa) = "" Then
         sCodRespuesta = "N1"
         sRespuesta = "Debe de Ingresar Código de Empresa"
         Exit Function
      End If

      If Not IsNumeric(cLibBase.Deposito) Then
         sCodRespuesta = "N1"
         sRespuesta = "Debe de Ingresar Código de Deposito"
         Exit Function
      End If

      If Not IsNumeric(cLibBase.Caja) Then
         sCodRespuesta = "N1"
         sRespuesta = "Debe de Ingresar Caja Válida"
         Exit Function
      End If

      ValidarDatosGenerales = True

   End Function

   ''' <summary>
   ''' Only negative values are rejected, so zero amounts and zero points pass. The first failing
   ''' check sets code "N1" and its message.
   ''' </summary>
   Private Function ValidarDatosTransaccion() As Boolean

      Dim bRetorna As Boolean = False

      If nMonto < 0 Then
         sCodRespuesta = "N1"
         sRespuesta = "Monto de la TransPunto deber ser Valor Mayor a Cero"
      ElseIf nMontoAcred < 0 Then
         sCodRespuesta = "N1"
         sRespuesta = "Monto Acreditar TransPunto deber ser Valor Mayor a Cero"
      ElseIf nPuntos < 0 Then
         sCodRespuesta = "N1"
         sRespuesta = "Puntos Acreditar TransPunto deber ser Valor Mayor a Cero"
      Else
         bRetorna = True
      End If

      Return bRetorna
   End Function

   ''' <summary>
   ''' Releases a chip card, clears the reader's band data and empties the invoice and payment
   ''' buffers. Without this, FormaPagoMonto and RubroMonto entries would add up across operations.
   ''' Errors are ignored, so it can run from Finally blocks even when cLibLeer was never built.
   ''' </summary>
   Private Sub LiberarVariables()

      Try

         If Not IsNothing(cLibLeer) Then
            cLibLeer.LiberarTarjetaCHIP()
            cLibLeer.PerBanda = False
            cLibLeer.LimpiarBanda()
         End If

         sFormaPagoMonto = ""
         sRubroMonto = ""
         sNroFactura = ""
         sTipoDocumento = ""

      Catch ex As Exception
      End Try

   End Sub

   Private Sub BorrarCajaLectura()

      Try
         ' Deletes the stored card read only for the TAPunto component, and only when the read was
         ' not marked to be kept through PerBanda.
         If cLibBase.ComProcesa = TAPunto.COMP_PROCESA.ComTAPunto AndAlso Not cLibLeer.PerBanda Then
            If Not IsNothing(cCaja) Then cCaja.BorrarCajaLectura(cLibBase.Empresa, cLibBase.Caja)
         End If
      Catch ex As Exception

      End Try

   End Sub

   Public Function ConsultaConcentrador() As DataTable
      Return cLibPunto.ConsultaConcentrador()
   End Function

   Public Function BuscoTarjeta(ByVal NroTarjeta As String, ByVal IdEmpresa As String, ByVal IdLocal As String) As Boolean
      Return cLibLeer.BuscoTarjeta(NroTarjeta, IdEmpresa, IdLocal)
   End Function

   Public Function MascaraNroTarjeta(ByVal Numero As String) As String
      Return cLibPunto.MascaraNroTarjeta(Numero)
   End Function

   Public Sub LiberarTarjeta()
      Try
         cLibLeer.LiberarTarjetaCHIP()
      Catch ex As Exception
      End Try
   End Sub

   ''' <summary>
   ''' Releases the chip card and the base library, then drops the three library references. Each
   ''' step has its own Try, so one failure does not stop the others. Resetting bParamISO makes the
   ''' next initialisation load the parameters again.
   ''' </summary>
   Public Sub Liberar()

      Try
         cLibLeer.LiberarTarjetaCHIP()
      Catch ex As Exception
      End Try

      Try
         cLibBase.LiberarTAPunto(True)
      Catch ex As Exception
      End Try

      'Libera Objetos
      Try
         cLibPunto = Nothing
         cLibBase = Nothing
         cLibLeer = Nothing
      Catch ex As Exception
      End Try

      bParamISO = False

      Try
         GC.Collect()
      Catch ex As Exception
      End Try

   End Sub

   ''' <summary>
   ''' Appends one pipe-separated line to a daily file named yyyyMMdd.log in a fixed folder on drive
   ''' C. The line holds the time, process, company, deposit, register, destination address and
   ''' message. Any error, such as cLibBase being Nothing, is swallowed and the writer is closed.
   ''' </summary>
   Private Sub GrabarLog(ByVal Proceso As String, ByVal Mensaje As String)

      Dim oWr As StreamWriter

      Try

         Dim Dir As String
         Dim Archivo As String
         Dim Texto As String

         Dir = "C:\TAPCliente"

         If Not Directory.Exists(Dir) Then
            Directory.CreateDirectory(Dir)
         End If

         Archivo = "C:\TAPCliente\" & Format(Now(), "yyyyMMdd") & ".log"

         oWr = New StreamWriter(Archivo, True)

         Texto = Format(Now(), "HH:mm:ss") & "|" & Proceso & "|" & cLibBase.Empresa & "|" & cLibBase.Deposito & "|" & cLibBase.Caja & "|" & cLibBase.IpDestino & "|" & Mensaje

         oWr.WriteLine(Texto)
         oWr.Close()

         oWr = Nothing

         Dim aFile As String

         ' During the 11 and 23 o'clock hours, every log call deletes files in the folder created
         ' more than ten days ago. A file that cannot be deleted is skipped.
         If Now().Hour = 11 Or Now().Hour = 23 Then

            Dim aFiles As String() = Directory.GetFiles(Dir)

            For Each aFile In aFiles
               If DateDiff(DateInterval.Day, File.GetCreationTime(aFile), Now()) > 10 Then
                  Try
                     File.Delete(aFile)
                  Catch ex As Exception
                  End Try
               End If
            Next aFile

         End If


      Catch ex As Exception
         If Not IsNothing(oWr) Then
            oWr.Close()
            oWr = Nothing
         End If
      End Try

   End Sub

End Class
