' Stand-in for the PIN pad device's library (PinPad): the pad on a port. The card in the pad is a
' small text file named after the port in the temporary folder (PinPad<Puerto>.txt): first line
' BANDA or CHIP, then track I, then track II. The answers written to the chip are appended to it.
Public Class cPinPadXPI

    Public Property Puerto As Integer
    Public Property MsgError As String = ""

    Private ReadOnly Property Archivo As String
        Get
            Return Path.Combine(Path.GetTempPath(), "PinPad" & Puerto & ".txt")
        End Get
    End Property

    ''' <summary>
    ''' Fills TagID with the card in the pad. False with MsgError when there is no card, the first
    ''' line is not BANDA or CHIP, or track II is empty.
    ''' </summary>
    Public Function LeerTarjeta(ByVal TagID As cTagID) As Boolean
        MsgError = ""
        If Not File.Exists(Archivo) Then
            MsgError = "No hay tarjeta en el PinPad " & Puerto
            Return False
        End If

        Dim Lineas() As String = File.ReadAllLines(Archivo)
        ReDim Preserve Lineas(Math.Max(Lineas.Length - 1, 2))
        Dim sTipo As String = ("" & Lineas(0)).Trim.ToUpper
        If sTipo <> "BANDA" AndAlso sTipo <> "CHIP" Then
            MsgError = "Lectura no reconocida en el PinPad " & Puerto
            Return False
        End If
        If ("" & Lineas(2)).Trim = "" Then
            MsgError = "Error de lectura en el PinPad " & Puerto & " - Track II vacío"
            Return False
        End If

        TagID.LecturaCHIP = (sTipo = "CHIP")
        TagID.TrackI = "" & Lineas(1)
        TagID.TrackII = Lineas(2)
        TagID.Banda = TagID.TrackI & vbCr & TagID.TrackII & vbCr
        Return True
    End Function

    ''' <summary>
    ''' Writes the host's answer to the chip: only an approval ("00") carrying an authorization code
    ''' is accepted, else False with MsgError.
    ''' </summary>
    Public Function RespuestaCHIP(ByVal TagID As cTagID) As Boolean
        MsgError = ""
        If TagID.AuthorizationResponseCode <> "00" OrElse ("" & TagID.AuthorizationCode).Trim = "" Then
            MsgError = "El CHIP rechazó la respuesta " & TagID.AuthorizationResponseCode
            Return False
        End If
        ' A last line without its line end would otherwise take the answer in.
        Dim sTexto As String = If(File.Exists(Archivo), File.ReadAllText(Archivo), "")
        If sTexto <> "" AndAlso Not sTexto.EndsWith(vbLf) Then sTexto &= Environment.NewLine
        File.WriteAllText(Archivo, sTexto & "RESPUESTA " & TagID.AuthorizationResponseCode & " " & TagID.AuthorizationCode & Environment.NewLine)
        Return True
    End Function

    Public Sub LiberarTARJETA()
        ' The device would end the card session here; the card file has nothing to release.
    End Sub

End Class
