' Stand-in for the maker's framework (Nad2010WinControl): the numeric text box of the terminal
' window, written from the designer's use of it.
Imports System.ComponentModel

Namespace Nad2010WinControl

    Public Class NadTextoNumero
        Inherits TextBox

        Public Enum eTipoNumero
            SinSigno
            Natural
        End Enum

        Public Property TipoNumero As eTipoNumero = eTipoNumero.Natural
        Public Property SeparadorMiles As Boolean
        ''' <summary>With this on, Enter moves the focus to the next control.</summary>
        Public Property ProximoControl As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal Contenedor As IContainer)
            Contenedor.Add(Me)
        End Sub

        ''' <summary>
        ''' Natural takes digits only; SinSigno takes digits and one decimal point. Control keys pass.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If e.KeyChar = ChrW(13) AndAlso ProximoControl Then
                Parent.SelectNextControl(Me, True, True, True, True)
                e.Handled = True
            ElseIf Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) Then
            ElseIf TipoNumero = eTipoNumero.SinSigno AndAlso e.KeyChar = "."c AndAlso (Not Text.Contains(".") OrElse SelectedText.Contains(".")) Then
            Else
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

    End Class

End Namespace
