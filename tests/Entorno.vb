' Shared set-up of the tests: the database rebuilt from src/db/schema.sql and example/ejemplo.sql,
' a gateway stand-in per test on a free port, and a driver for the modal windows that a call opens.
Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Entorno

    Public ReadOnly CadenaBD As String = If(Environment.GetEnvironmentVariable("TAPUNTO_BD"), "Host=localhost;Database=tapunto;Username=tapunto;Password=tapunto")
    Public Const TARJETA As String = "6042001234567890"
    Public Const BANDA As String = "%B6042001234567890^PEREZ/JUAN^3012101?" & vbCr & ";6042001234567890=3012101?" & vbCr

    Private Function Archivo(ByVal Ruta As String) As String
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(sDir, Ruta))
            sDir = Path.GetDirectoryName(sDir.TrimEnd("/"c))
        Loop
        Return File.ReadAllText(Path.Combine(sDir, Ruta))
    End Function

    ''' <summary>Rebuilds the schema with the sample rows and starts a gateway.</summary>
    Public Function Preparar(ByVal ParamArray Inalcanzables() As Short) As Gateway.Servidor
        Using oBD As New Nad2010Dato.NadDato(CadenaBD)
            oBD.Ejecutar("DROP SCHEMA public CASCADE; CREATE SCHEMA public;" & Archivo("src/db/schema.sql") & Archivo("example/ejemplo.sql"))
        End Using
        Dim oSrv As New Gateway.Servidor(0, Inalcanzables)
        oSrv.Iniciar()
        Return oSrv
    End Function

    Public Function Sql(ByVal Texto As String, ByVal ParamArray Valores() As Object) As DataTable
        Using oBD As New Nad2010Dato.NadDato(CadenaBD)
            Return oBD.Consulta(Texto, Valores)
        End Using
    End Function

    ''' <summary>A component as a point-of-sale program sets it up, connected to the gateway.</summary>
    Public Function NuevoTAPunto(ByVal oSrv As Gateway.Servidor, Optional ByVal Caja As String = "1") As TAPunto
        Dim t As New TAPunto
        t.Componente = True
        t.HabConfig = True
        t.StringConexion = CadenaBD
        t.DireccionIP = "127.0.0.1:" & oSrv.Puerto
        t.Empresa = "EMP1"
        t.Deposito = "1"
        t.Caja = Caja
        t.Imprime = True
        t.TipoImpDestino = TAPunto.TIPO_IMP_DESTINO.Texto
        t.Comercio = "COMERCIO PRUEBA"
        Assert.True(t.IniciarComponente(), t.Respuesta)
        Return t
    End Function

    ''' <summary>Sends one operation on a typed card number.</summary>
    Public Function Operar(ByVal t As TAPunto, ByVal Operacion As TAPunto.TIPO_OPERACION, Optional ByVal Monto As Decimal = 0, Optional ByVal Puntos As Decimal = 0,
                           Optional ByVal DocOriginal As String = "", Optional ByVal Nro As String = TARJETA,
                           Optional ByVal Vencimiento As String = "1230") As Boolean
        t.Operacion = Operacion
        t.NroTarjeta = Nro
        t.Vencimiento = Vencimiento
        t.Monto = Monto
        t.Puntos = Puntos
        t.NroDocOriginal = DocOriginal
        Return t.ProcesarTarjeta()
    End Function

    ''' <summary>Raises a control's protected On... method, as a key press or a validation would.</summary>
    Public Sub Disparar(ByVal oCtl As Control, ByVal Metodo As String, ByVal Args As EventArgs)
        oCtl.GetType.GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {Args.GetType}, Nothing).Invoke(oCtl, {Args})
    End Sub

    Public Sub Teclear(ByVal oCtl As Control, ByVal Texto As String)
        For Each c As Char In Texto
            Disparar(oCtl, "OnKeyPress", New KeyPressEventArgs(c))
        Next
    End Sub

    Public Function Campo(Of T)(ByVal oForm As Form, ByVal Nombre As String) As T
        Return CType(oForm.GetType.GetField(Nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(oForm), T)
    End Function

End Module

''' <summary>
''' Scripted answers to the modal windows that a call opens: each step waits for the topmost window
''' of its type and then acts on it, from a timer that ticks inside the modal loop.
''' </summary>
Public Class Guion

    Private ReadOnly oPasos As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private WithEvents oReloj As New Timer With {.Interval = 50}
    Public ReadOnly Vistos As New List(Of String)
    Private dLimite As Date

    Public Function Luego(ByVal Tipo As String, ByVal Accion As Action(Of Form)) As Guion
        oPasos.Enqueue(New KeyValuePair(Of String, Action(Of Form))(Tipo, Accion))
        Return Me
    End Function

    Public Sub Correr(ByVal Llamada As Action)
        dLimite = Now.AddSeconds(60)
        oReloj.Start()
        Try
            Llamada()
        Finally
            oReloj.Stop()
        End Try
        Assert.True(oPasos.Count = 0, "Pasos sin ventana: " & String.Join(", ", oPasos.Select(Function(p) p.Key)) & " / vistas: " & String.Join(", ", Vistos))
    End Sub

    Private Sub oReloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles oReloj.Tick
        If oPasos.Count = 0 OrElse Application.OpenForms.Count = 0 Then Exit Sub
        Dim oForm As Form = Application.OpenForms(Application.OpenForms.Count - 1)
        If Now > dLimite Then oForm.Close()
        If Not oForm.Visible Then Exit Sub
        If Vistos.Count = 0 OrElse Vistos(Vistos.Count - 1) <> oForm.GetType.Name Then Vistos.Add(oForm.GetType.Name)
        If oForm.GetType.Name <> oPasos.Peek.Key Then Exit Sub
        oPasos.Dequeue.Value.Invoke(oForm)
    End Sub

End Class
