Namespace Global.TAPISOTXTNad

    ''' <summary>
    ''' The message exchanged with the points gateway: one row holding every field of a request and
    ''' of its reply. Each column has a typed default, so a reply field never reads as DBNull.
    ''' </summary>
    Public Class cTAPISOTXTNad

        ''' <summary>
        ''' Each row is a column name, its type and its default. The order of the rows gives the
        ''' column order, and there are 51 rows. Each default is written in its column's own type
        ''' (0S for Short, 0D for Decimal), so DefaultValue gets no conversion. The names must stay
        ''' distinct, because Columns.Add throws on a duplicate.
        ''' </summary>
        Private Shared ReadOnly Campos As Object(,) = {
            {"Empresa", GetType(String), ""}, {"Deposito", GetType(String), ""}, {"Caja", GetType(String), ""},
            {"Fecha", GetType(Date), Date.MinValue}, {"Hora", GetType(String), ""}, {"Modo", GetType(String), "L"},
            {"Operacion", GetType(String), ""}, {"Moneda", GetType(Short), 0S}, {"Monto", GetType(Decimal), 0D},
            {"MontoImp", GetType(Decimal), 0D}, {"MontoAcred", GetType(Decimal), 0D}, {"AcredEmp", GetType(Decimal), 0D},
            {"Puntos", GetType(Decimal), 0D}, {"PorcDesc", GetType(Decimal), 0D}, {"IdTarjeta", GetType(Short), 0S},
            {"IDConcentrador", GetType(Short), 0S}, {"Tarjeta", GetType(String), ""}, {"TipoTarjeta", GetType(Short), 0S},
            {"TrackI", GetType(String), ""}, {"TrackII", GetType(String), ""}, {"Titular", GetType(String), ""},
            {"NroTarjeta", GetType(String), ""}, {"Vencimiento", GetType(String), ""}, {"CVV", GetType(String), ""},
            {"CI", GetType(String), ""}, {"UsuCI", GetType(String), ""}, {"TipoPlan", GetType(Short), 0S},
            {"Plan", GetType(Short), 0S}, {"Cuotas", GetType(Short), 1S}, {"IDTarjetaPlan", GetType(Integer), 0},
            {"Manual", GetType(String), "0"}, {"NroDocumento", GetType(String), ""}, {"NroDocOriginal", GetType(String), ""},
            {"TipoTerminal", GetType(String), ""}, {"ModoLectura", GetType(String), ""}, {"InfAdicionalC57", GetType(String), ""},
            {"InfAdicionalC59", GetType(String), ""}, {"SecId", GetType(Integer), 0}, {"CodComercio", GetType(String), ""},
            {"IdTerminal", GetType(String), ""}, {"ApNombre", GetType(String), ""}, {"Lote", GetType(Integer), 0},
            {"Ticket", GetType(Integer), 0}, {"Transaccion", GetType(Integer), 0}, {"IdTarjetaOFF", GetType(Integer), 0},
            {"Aprobado", GetType(Boolean), False}, {"CodRespuesta", GetType(String), ""}, {"Respuesta", GetType(String), ""},
            {"Autorizacion", GetType(String), ""}, {"RRN", GetType(String), ""}, {"TextoAdicional", GetType(String), ""}}

        ''' <summary>A new row of a new table, every field at its default.</summary>
        Public Function CrearEstructura() As DataRow
            ' Every call builds a new DataSet and table, so rows from separate calls never share a
            ' table.
            Dim ds As New DataSet("TAPISOTXT")
            Dim dt As DataTable = ds.Tables.Add("TAPunto")
            ' GetUpperBound(0) is the last row index, 50 for the 51 rows, so the loop covers every
            ' row.
            For i As Integer = 0 To Campos.GetUpperBound(0)
                ' Columns.Add returns the new column, so its default is set before any row exists.
                dt.Columns.Add(CStr(Campos(i, 0)), CType(Campos(i, 1), Type)).DefaultValue = Campos(i, 2)
            Next
            ' NewRow fills each field from its column default, so Modo is "L", Cuotas is 1, Manual
            ' is "0" and Aprobado is False.
            Dim dr As DataRow = dt.NewRow
            ' The row is added before it is returned, so the caller gets a row already in its
            ' table, whose DataSet is reachable through Table.DataSet.
            dt.Rows.Add(dr)
            Return dr
        End Function

    End Class

End Namespace
