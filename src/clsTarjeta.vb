Imports Nad2010Dato

Namespace Global.TAPuntoLCliente

    ''' <summary>The card types.</summary>
    Public Class clsTarjeta

        ''' <summary>
        ''' This is the data object given to the constructor; the query below runs through it.
        ''' </summary>
        Private ReadOnly oNadDato As NadDato

        Public Sub New(ByVal NadDato As NadDato)
            oNadDato = NadDato
        End Sub

        ''' <summary>Card types of card IdTarjeta and concentrator IdConcentrador; empty arguments mean all.</summary>
        Public Function ConsTarjeta(ByVal IdTarjeta As String, ByVal IdConcentrador As String) As DataTable
            ' NULLIF turns an empty argument into NULL, and COALESCE then compares the column with
            ' itself, which drops that filter. For example, ("", "3") returns every card type of
            ' concentrator 3, in tarid order. A row whose column is NULL fails that
            ' self-comparison.
            Return oNadDato.Consulta("SELECT tarid AS ""TarId"", conid AS ""ConId"", tarnombre AS ""TarNombre"" FROM tarjeta " &
                                     "WHERE tarid = COALESCE(CAST(NULLIF(@p0, '') AS smallint), tarid) AND conid = COALESCE(CAST(NULLIF(@p1, '') AS smallint), conid) ORDER BY tarid", IdTarjeta, IdConcentrador)
        End Function

    End Class

End Namespace
