' Stand-in for the PIN pad device's library (PinPad): the data of the card read in the pad and of
' the host's answer that goes back to the chip.
Public Class cTagID

    Public Enum TIPO_HOSTPROCESS
        PROCESS_FRONT_END
    End Enum

    Public Property Banda As String = ""
    Public Property TrackI As String = ""
    Public Property TrackII As String = ""
    Public Property LecturaCHIP As Boolean
    Public Property HostProcess As TIPO_HOSTPROCESS
    Public Property AuthorizationResponseCode As String = ""
    Public Property AuthorizationCode As String = ""

End Class
