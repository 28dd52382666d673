' Stand-in for the maker's framework (Nad2010, Nad2010Win): the formatting and conversion helpers
' that the component calls, written from its callers.
Imports System.Globalization

Namespace Nad2010

    Public Class NadFormato

        ''' <summary>"" for Nothing or DBNull, else the value as text.</summary>
        Public Function CNullStr(ByVal Valor As Object) As String
            If Valor Is Nothing OrElse IsDBNull(Valor) Then Return ""
            Return CStr(Valor)
        End Function

        ''' <summary>0 for blank or non-numeric text.</summary>
        Public Function CTInt(ByVal Valor As Object) As Integer
            Return CInt(Math.Truncate(CTDec(Valor)))
        End Function

        Public Function CTDec(ByVal Valor As Object) As Decimal
            Dim sValor As String = CNullStr(Valor).Trim
            If sValor = "" OrElse Not IsNumeric(sValor) Then Return 0
            Return CDec(sValor)
        End Function

        ''' <summary>Thousands separator and a fixed number of decimals: (1234.5, 2) gives "1,234.50".</summary>
        Public Function CNumFto(ByVal Valor As Object, ByVal Decimales As Integer) As String
            Return CTDec(Valor).ToString("N" & Decimales, CultureInfo.CurrentCulture)
        End Function

    End Class

End Namespace

Namespace Nad2010Win

    Public Module Funciones

        Private ReadOnly Fto As New Nad2010.NadFormato

        Public Function CNumFto(ByVal Valor As Object, ByVal Decimales As Integer) As String
            Return Fto.CNumFto(Valor, Decimales)
        End Function

        Public Function CTDec(ByVal Valor As Object) As Decimal
            Return Fto.CTDec(Valor)
        End Function

        Public Function CTShort(ByVal Valor As Object) As Short
            Return CShort(Math.Truncate(Fto.CTDec(Valor)))
        End Function

    End Module

End Namespace
