'This class holds how the integrated EMR is reached: by SFTP or through a FILE folder
Public Class EMRConnector

    Public Enum ConnectionProtocols
        FILE
        SFTP
    End Enum

    Public ConnectionProtocol As ConnectionProtocols = ConnectionProtocols.FILE
    'Used when ConnectionProtocol is SFTP
    Public oSFTPConnectionData As SFTPConnection
    'Used when ConnectionProtocol is FILE
    Public oFILEConnectionData As FILEConnection

    Public Class SFTPConnection
        Public Hostname As String = ""
        Public Username As String = ""
        Public Password As String = ""
        'Remote folder of the messages
        Public Directory As String = ""
        Public Port As Integer = 22
    End Class

    Public Class FILEConnection
        'Folder of the messages
        Public Directory As String = ""
    End Class

End Class
