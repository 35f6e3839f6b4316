'This class holds where the Mirth Connect channels listen: the channel that takes the EMR feed
' and the receive channel that converts HL7 files
Public Class MirthConnector

    Public Hostname As String = "localhost"
    'Port of the HTTP listener of the EMR feed channel
    Public Port As Integer
    'Port of the HTTP listener of the receive channel
    Public ReceivePort As Integer

    'Returns the URL of the EMR feed channel
    Public Function GetConnectionString() As String
        Return "http://" + Hostname + ":" + CStr(Port) + "/"
    End Function

    'Returns the URL of the receive channel
    Public Function GetReceiveChannelConnectionString() As String
        Return "http://" + Hostname + ":" + CStr(ReceivePort) + "/"
    End Function

End Class
