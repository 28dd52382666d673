Imports TAPuntoICliente
Imports System.Data.Common
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

Namespace Global.TAPuntoLCliente

    ''' <summary>
    ''' The component's settings, its database and its link to the points gateway.
    ''' </summary>
    Public Class TAPLibBase

        ''' <summary>
        ''' Application name passed to every GetSetting and SaveSetting call, so the constructor
        ''' reads back exactly the keys that GuardarRegistro and GuardarRegistroImpresion write.
        ''' </summary>
        Private Const APLICACION As String = "TAPunto"
        ''' <summary>
        ''' Port used when IpDestino has no ":port" part; "gw" connects to port 7005.
        ''' </summary>
        Private Const PUERTO_GATEWAY As Integer = 7005
        ''' <summary>
        ''' Read timeout in milliseconds on the gateway stream. A reply slower than 30 seconds makes
        ''' the read throw, and Intercambio then returns its "96" refusal.
        ''' </summary>
        Private Const ESPERA_RESPUESTA As Integer = 30000

        ''' <summary>
        ''' Raised with TcpEstado's text when a connect attempt succeeds and each time Cerrar drops
        ''' the current link. The raise in Conectado runs on the BeginConnect callback thread, not
        ''' the caller's.
        ''' </summary>
        Public Event EstadoConexion(ByVal Estado As String)

        Public Property Componente As Boolean
        Public Property ApWEB As Boolean
        Public Property ApBD As Boolean
        Public Property HabConfig As Boolean
        Public Property Servidor As String = ""
        Public Property BaseDato As String = ""
        Public Property Usuario As String = ""
        Public Property Clave As String = ""
        Public Property StringConexion As String = ""
        Public Property RutaUDL As String = ""
        Public Property IpDestino As String = ""
        Public Property Empresa As String = ""
        Public Property Deposito As String = ""
        Public Property Caja As String = ""
        Public Property ComProcesa As TAPunto.COMP_PROCESA = TAPunto.COMP_PROCESA.ComTAPunto
        ''' <summary>
        ''' Same default as the registry fallback in the constructor.
        ''' </summary>
        Public Property MonPermite As Short = 2
        Public Property Imprime As Boolean
        Public Property TipoImpDestino As TAPunto.TIPO_IMP_DESTINO
        Public Property TipoImpresora As TAPunto.TIPO_IMPRESORA = TAPunto.TIPO_IMPRESORA.Windows
        Public Property ModImpresora As TAPunto.MODELO_IMPRESORA = TAPunto.MODELO_IMPRESORA.ESTANDAR
        Public Property NombreImpresora As String = ""
        Public Property PuertoSerial As Short
        Public Property Copias As Short = 1
        Public Property Comercio As String = ""
        Public Property RUC As String = ""
        Public Property DirTel As String = ""

        ''' <summary>
        ''' Created on first use by NadDato. It is set back to Nothing when opening fails or on
        ''' LiberarTAPunto(True), so the next access rebuilds it from the current settings.
        ''' </summary>
        Private oNadDato As Nad2010Dato.NadDato
        ''' <summary>
        ''' Current gateway client. Nothing means no link and no attempt in progress. It is only
        ''' replaced or cleared under oBloqueo, and readers copy it to a local first.
        ''' </summary>
        Private oCliente As TcpClient
        ''' <summary>
        ''' Guards the check-and-set of oCliente in IniciarTAPunto and Cerrar.
        ''' </summary>
        Private ReadOnly oBloqueo As New Object

        ''' <summary>Loads the settings saved by GuardarRegistro and GuardarRegistroImpresion.</summary>
        Public Sub New()
            ' Each key falls back to the given default when it has never been saved.
            Empresa = GetSetting(APLICACION, "Config", "Empresa", "")
            Deposito = GetSetting(APLICACION, "Config", "Deposito", "")
            Caja = GetSetting(APLICACION, "Config", "Caja", "")
            IpDestino = GetSetting(APLICACION, "Config", "IpDestino", "")
            RutaUDL = GetSetting(APLICACION, "Config", "RutaUDL", "")
            ' The stored text goes through CShort, so a non-numeric stored value makes the
            ' constructor throw.
            MonPermite = CShort(GetSetting(APLICACION, "Config", "MonPermite", "2"))
            Imprime = CBool(GetSetting(APLICACION, "Impresion", "Imprime", "False"))
            ' The enums are stored as their numeric values by GuardarRegistroImpresion and are
            ' read back through CShort. The defaults "0", "2" and "10" are numeric values, not
            ' names.
            TipoImpDestino = CShort(GetSetting(APLICACION, "Impresion", "TipoImpDestino", "0"))
            TipoImpresora = CShort(GetSetting(APLICACION, "Impresion", "TipoImpresora", "2"))
            ModImpresora = CShort(GetSetting(APLICACION, "Impresion", "ModImpresora", "10"))
            NombreImpresora = GetSetting(APLICACION, "Impresion", "NombreImpresora", "")
            PuertoSerial = CShort(GetSetting(APLICACION, "Impresion", "PuertoSerial", "0"))
            Copias = CShort(GetSetting(APLICACION, "Impresion", "Copias", "1"))
            Comercio = GetSetting(APLICACION, "Impresion", "Comercio", "")
            RUC = GetSetting(APLICACION, "Impresion", "RUC", "")
            DirTel = GetSetting(APLICACION, "Impresion", "DirTel", "")
        End Sub

        ''' <summary>
        ''' Normalises Empresa, Deposito and Caja in place before saving, so the object keeps the
        ''' padded values afterwards.
        ''' </summary>
        Public Sub GuardarRegistro()
            ' Kept in the form that TAPunto's setters give: "EMP1", "000001", "001".
            Empresa = Mid(Empresa, 1, 6)
            ' Val then zero-padding: "12" gives "000012", "abc" gives "000000", and 1234567 gives
            ' "1234567", which Mid cuts to "123456".
            Deposito = Mid(Format(Val(Deposito), "000000"), 1, 6)
            ' "5" gives "005". A value over 999 keeps only its first three digits.
            Caja = Mid(Format(Val(Caja), "000"), 1, 3)
            SaveSetting(APLICACION, "Config", "Empresa", Empresa)
            SaveSetting(APLICACION, "Config", "Deposito", Deposito)
            SaveSetting(APLICACION, "Config", "Caja", Caja)
            SaveSetting(APLICACION, "Config", "IpDestino", IpDestino)
            SaveSetting(APLICACION, "Config", "RutaUDL", RutaUDL)
            SaveSetting(APLICACION, "Config", "MonPermite", CStr(MonPermite))
        End Sub

        ''' <summary>
        ''' Enums go out as their Short values so that the constructor's CShort can parse them back.
        ''' </summary>
        Public Sub GuardarRegistroImpresion()
            SaveSetting(APLICACION, "Impresion", "Imprime", CStr(Imprime))
            SaveSetting(APLICACION, "Impresion", "TipoImpDestino", CStr(CShort(TipoImpDestino)))
            SaveSetting(APLICACION, "Impresion", "TipoImpresora", CStr(CShort(TipoImpresora)))
            SaveSetting(APLICACION, "Impresion", "ModImpresora", CStr(CShort(ModImpresora)))
            SaveSetting(APLICACION, "Impresion", "NombreImpresora", NombreImpresora)
            SaveSetting(APLICACION, "Impresion", "PuertoSerial", CStr(PuertoSerial))
            SaveSetting(APLICACION, "Impresion", "Copias", CStr(Copias))
            SaveSetting(APLICACION, "Impresion", "Comercio", Comercio)
            SaveSetting(APLICACION, "Impresion", "RUC", RUC)
            SaveSetting(APLICACION, "Impresion", "DirTel", DirTel)
        End Sub

#Region "Base de Datos"

        ''' <summary>
        ''' Opened from StringConexion when set, else from Servidor, BaseDato, Usuario and Clave when
        ''' ApBD is on, else from the UDL file at RutaUDL.
        ''' </summary>
        Public ReadOnly Property NadDato As Nad2010Dato.NadDato
            Get
                ' Built once, so later changes to StringConexion, Servidor or RutaUDL have no
                ' effect until oNadDato is cleared.
                If IsNothing(oNadDato) Then oNadDato = New Nad2010Dato.NadDato(CadenaConexion())
                Return oNadDato
            End Get
        End Property

        Private Function CadenaConexion() As String
            ' A non-blank StringConexion is returned unchanged and skips both other sources, as
            ' when the host passes its own string.
            If Trim(StringConexion) <> "" Then Return StringConexion
            Dim sServidor As String = Servidor, sBaseDato As String = BaseDato
            Dim sUsuario As String = Usuario, sClave As String = Clave
            ' With ApBD off, the UDL values replace whatever Servidor, BaseDato, Usuario and Clave
            ' hold.
            If Not ApBD Then
                Dim oUDL As DbConnectionStringBuilder = LeerUDL(RutaUDL)
                ' A blank RutaUDL or a missing file both end here. IniciarTAPunto catches the
                ' exception and returns False.
                If IsNothing(oUDL) Then Throw New FileNotFoundException("No Existe Archivo de Conexion " & RutaUDL)
                sServidor = Valor(oUDL, "Data Source")
                sBaseDato = Valor(oUDL, "Initial Catalog")
                sUsuario = Valor(oUDL, "User ID")
                sClave = Valor(oUDL, "Password")
            End If
            ' Maps the OLE DB key names read from the UDL (Data Source, Initial Catalog, User ID)
            ' onto the Host, Database and Username names that the connection string is built with.
            Dim oCadena As New DbConnectionStringBuilder
            oCadena("Host") = sServidor
            oCadena("Database") = sBaseDato
            oCadena("Username") = sUsuario
            oCadena("Password") = sClave
            Return oCadena.ConnectionString
        End Function

        ''' <summary>"" when the init string lacks the key.</summary>
        Friend Shared Function Valor(ByVal oCadena As DbConnectionStringBuilder, ByVal Clave As String) As String
            Dim oValor As Object = Nothing
            ' DbConnectionStringBuilder keys are case-insensitive. A missing key leaves oValor as
            ' Nothing, which If turns into "".
            oCadena.TryGetValue(Clave, oValor)
            Return If(oValor, "").ToString
        End Function

        ''' <summary>
        ''' A UDL file is UTF-16 text: an [oledb] line, a comment line and one init string. Nothing
        ''' when the file does not exist.
        ''' </summary>
        Public Shared Function LeerUDL(ByVal Ruta As String) As DbConnectionStringBuilder
            ' Returns Nothing rather than throwing, so that CadenaConexion can report the path
            ' itself.
            If Trim(Ruta) = "" OrElse Not File.Exists(Ruta) Then Return Nothing
            Dim oCadena As New DbConnectionStringBuilder
            ' Read as UTF-16 to match GrabarUDL. If more than one non-comment line exists, the
            ' last one wins because ConnectionString is reassigned. A file with none gives an
            ' empty builder, and Valor then returns "" for every key.
            For Each sLinea As String In File.ReadAllLines(Ruta, Encoding.Unicode)
                If sLinea.Trim <> "" AndAlso Not sLinea.StartsWith("[") AndAlso Not sLinea.StartsWith(";") Then
                    oCadena.ConnectionString = sLinea
                End If
            Next
            Return oCadena
        End Function

        ''' <summary>
        ''' Writes the same three-line UTF-16 layout that LeerUDL parses. Persist Security Info is
        ''' set to True, and the password is stored in the file in plain text.
        ''' </summary>
        Public Shared Sub GrabarUDL(ByVal Ruta As String, ByVal Servidor As String, ByVal BaseDato As String, ByVal Usuario As String, ByVal Clave As String)
            Dim oCadena As New DbConnectionStringBuilder
            oCadena("Password") = Clave
            oCadena("Persist Security Info") = "True"
            oCadena("User ID") = Usuario
            oCadena("Initial Catalog") = BaseDato
            oCadena("Data Source") = Servidor
            File.WriteAllText(Ruta, "[oledb]" & vbCrLf & "; Everything after this line is an OLE DB initstring" & vbCrLf & oCadena.ConnectionString & vbCrLf, Encoding.Unicode)
        End Sub

#End Region

#Region "Conexion TA-Punto"

        ''' <summary>
        ''' Opens the database when closed (False when it cannot) and, when the link is down, starts
        ''' connecting to the gateway without waiting: callers poll TcpConectado.
        ''' </summary>
        Public Function IniciarTAPunto() As Boolean
            ' The database is opened before any TCP work. On failure oNadDato is dropped so the
            ' next call rebuilds it, and no gateway attempt is made.
            Try
                NadDato.Abrir()
            Catch ex As Exception
                oNadDato = Nothing
                Return False
            End Try
            Dim oIntento As TcpClient
            ' The check and the registration happen under one lock, so concurrent calls start at
            ' most one attempt. An existing client, whether connected or still connecting, returns
            ' True at once.
            SyncLock oBloqueo
                If Not IsNothing(oCliente) Then Return True
                oIntento = New TcpClient
                oCliente = oIntento
            End SyncLock
            Try
                Dim sHost As String = IpDestino.Trim, nPuerto As Integer = PUERTO_GATEWAY
                If sHost.Contains(":") Then
                    nPuerto = CInt(sHost.Substring(sHost.IndexOf(":") + 1))
                    sHost = sHost.Substring(0, sHost.IndexOf(":"))
                End If
                ' The lambda captures this attempt, so the callback can only close or report the
                ' client it was started for.
                oIntento.BeginConnect(sHost, nPuerto, Sub(ar) Conectado(oIntento, ar), Nothing)
            Catch ex As Exception
                ' Still returns True after a failed start. Callers learn the outcome from
                ' TcpConectado or EstadoConexion.
                Cerrar(oIntento)
            End Try
            Return True
        End Function

        ''' <summary>
        ''' EndConnect throws when the connection failed; the catch then clears oCliente through
        ''' Cerrar.
        ''' </summary>
        Private Sub Conectado(ByVal oIntento As TcpClient, ByVal ar As IAsyncResult)
            Try
                oIntento.EndConnect(ar)
                RaiseEvent EstadoConexion(TcpEstado)
            Catch ex As Exception
                Cerrar(oIntento)
            End Try
        End Sub

        Public ReadOnly Property TcpConectado As Boolean
            Get
                ' Copies the field to a local so that a concurrent Cerrar setting it to Nothing
                ' cannot fail the check midway.
                Dim oActual As TcpClient = oCliente
                Return Not IsNothing(oActual) AndAlso oActual.Connected
            End Get
        End Property

        Public ReadOnly Property TcpEstado As String
            Get
                Return If(TcpConectado, "Conexión Establecida", "Conexión Cerrada")
            End Get
        End Property

        ''' <summary>
        ''' Acts only if oIntento is still the current client, so a late callback from an older
        ''' attempt cannot close a newer link. The event is raised after clearing, so it reports
        ''' "Conexión Cerrada".
        ''' </summary>
        Private Sub Cerrar(ByVal oIntento As TcpClient)
            SyncLock oBloqueo
                If Not oCliente Is oIntento Then Exit Sub
                oCliente = Nothing
            End SyncLock
            oIntento.Close()
            RaiseEvent EstadoConexion(TcpEstado)
        End Sub

        ''' <summary>Closes the gateway link; with Total the database too.</summary>
        Public Sub LiberarTAPunto(ByVal Total As Boolean)
            Dim oActual As TcpClient = oCliente
            If Not IsNothing(oActual) Then Cerrar(oActual)
            ' Total also disposes the database, and the next NadDato access opens a fresh one.
            If Total AndAlso Not IsNothing(oNadDato) Then
                oNadDato.Dispose()
                oNadDato = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Sends drMen's table to the gateway and copies the reply's fields back into drMen. With the
        ''' link down or failing, drMen comes back refused with "96". One exchange at a time.
        ''' </summary>
        Friend Sub Intercambio(ByVal drMen As DataRow)
            ' The snapshot is taken before the connected check. When it is Nothing, the throw goes
            ' to the catch, which skips Cerrar.
            Dim oActual As TcpClient = oCliente
            Try
                If Not TcpConectado Then Throw New IOException("Sin Conexion")
                Dim oRespuesta As New DataSet
                ' Locking on the client serialises exchanges on one link, so each request is
                ' followed by its own reply.
                SyncLock oActual
                    Dim oFlujo As NetworkStream = oActual.GetStream
                    oFlujo.ReadTimeout = ESPERA_RESPUESTA
                    Dim oTexto As New StringWriter
                    ' Writes drMen's whole DataSet with its schema, including every table and row
                    ' it holds, not just drMen.
                    drMen.Table.DataSet.WriteXml(oTexto, XmlWriteMode.WriteSchema)
                    ' BinaryWriter.Write(String) sends a 7-bit encoded length prefix before the
                    ' UTF-8 bytes, and BinaryReader.ReadString expects the reply framed the same
                    ' way. Neither is disposed; disposing either would close the NetworkStream.
                    Dim oEscritor As New BinaryWriter(oFlujo, Encoding.UTF8)
                    oEscritor.Write(oTexto.ToString)
                    oEscritor.Flush()
                    oRespuesta.ReadXml(New StringReader(New BinaryReader(oFlujo, Encoding.UTF8).ReadString), XmlReadMode.ReadSchema)
                End SyncLock
                ' Only the first row of the first reply table is used. A reply without rows
                ' throws, which leads to the refusal below.
                Dim drRes As DataRow = oRespuesta.Tables(0).Rows(0)
                ' Copies only the columns that both rows share by name. Request columns missing
                ' from the reply keep their sent values.
                For Each oCol As DataColumn In drMen.Table.Columns
                    If drRes.Table.Columns.Contains(oCol.ColumnName) Then drMen(oCol) = drRes(oCol.ColumnName)
                Next
            Catch ex As Exception
                ' Any failure, whether no link, a timeout or unreadable XML, drops the link so the
                ' next IniciarTAPunto reconnects. drMen must have the Aprobado, CodRespuesta and
                ' Respuesta columns.
                If Not IsNothing(oActual) Then Cerrar(oActual)
                drMen("Aprobado") = False
                drMen("CodRespuesta") = "96"
                drMen("Respuesta") = "No se pudo Establecer Conexion con Servidor TA-Punto Gateway"
            End Try
        End Sub

#End Region

        ''' <summary>Digits with implied decimals, no separator: (150.5, 2) gives "15050".</summary>
        Public Function DecimalTXT(ByVal Monto As Decimal, ByVal Decimales As Integer) As String
            ' Math.Round on a Decimal rounds half to even: (150.505, 2) gives 15050.5, which
            ' becomes "15050", while (150.515, 2) gives "15052".
            Return Format(Math.Round(Monto * CDec(10 ^ Decimales)), "0")
        End Function

        Public Function VersionActual(ByVal Separador As String) As String
            Dim oVersion As Version = GetType(TAPLibBase).Assembly.GetName.Version
            Return Join({oVersion.Major, oVersion.Minor, oVersion.Build, oVersion.Revision}.Select(Function(n) CStr(n)).ToArray, Separador)
        End Function

    End Class

End Namespace
