' Stand-in for the maker's framework (Nad2010Dato): the database access that the component hands
' to its data classes, over PostgreSQL through Npgsql. SQL is always parameterised: the values
' given are bound in order as @p0, @p1, ...
Imports Npgsql

Namespace Nad2010Dato

    Public Class NadDato
        Implements IDisposable

        Private ReadOnly oCnx As NpgsqlConnection

        Public Sub New(ByVal StringConexion As String)
            oCnx = New NpgsqlConnection(StringConexion)
        End Sub

        Public Sub Abrir()
            If oCnx.State <> ConnectionState.Open Then oCnx.Open()
        End Sub

        Private Function Comando(ByVal Sql As String, ByVal Valores() As Object) As NpgsqlCommand
            Abrir()
            Dim oCmd As New NpgsqlCommand(Sql, oCnx)
            For i As Integer = 0 To Valores.Length - 1
                oCmd.Parameters.AddWithValue("p" & i, If(Valores(i), DBNull.Value))
            Next
            Return oCmd
        End Function

        Public Function Consulta(ByVal Sql As String, ByVal ParamArray Valores() As Object) As DataTable
            Dim dt As New DataTable
            SyncLock oCnx
                Using oCmd = Comando(Sql, Valores), oLec = oCmd.ExecuteReader()
                    dt.Load(oLec)
                End Using
            End SyncLock
            Return dt
        End Function

        Public Function Ejecutar(ByVal Sql As String, ByVal ParamArray Valores() As Object) As Integer
            SyncLock oCnx
                Using oCmd = Comando(Sql, Valores)
                    Return oCmd.ExecuteNonQuery()
                End Using
            End SyncLock
        End Function

        Public Function Escalar(ByVal Sql As String, ByVal ParamArray Valores() As Object) As Object
            SyncLock oCnx
                Using oCmd = Comando(Sql, Valores)
                    Return oCmd.ExecuteScalar()
                End Using
            End SyncLock
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            oCnx.Dispose()
        End Sub

    End Class

End Namespace
