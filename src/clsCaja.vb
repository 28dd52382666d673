Imports Nad2010Dato

Namespace Global.TAPuntoLCliente

    ''' <summary>The register's kept card reads.</summary>
    Public Class clsCaja

        ''' <summary>
        ''' This is the data object given to the constructor; every query of the class goes through
        ''' it.
        ''' </summary>
        Private ReadOnly oNadDato As NadDato

        Public Sub New(ByVal NadDato As NadDato)
            oNadDato = NadDato
        End Sub

        Public Sub BorrarCajaLectura(ByVal Empresa As String, ByVal Caja As String)
            ' Only rows matching both company and register are deleted, so other registers' reads
            ' stay. Empresa and Caja follow the @p0, @p1 order.
            oNadDato.Ejecutar("DELETE FROM caja_lectura WHERE empresa = @p0 AND caja = @p1", Empresa, Caja)
        End Sub

    End Class

End Namespace
