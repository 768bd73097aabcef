''' <summary>
''' Exposes the full operating system name reported by My.Computer.Info.
''' </summary>
Public Class Systeminfo

    Public ReadOnly Property OperatingSystem As String
        Get
            Return My.Computer.Info.OSFullName
        End Get
    End Property

End Class
