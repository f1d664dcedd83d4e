''' <summary>
''' Exposes the fixed port number 51984 through a read-only shared property.
''' </summary>
Public Class RemoteEnvironments
    Protected Shared port_number As Integer = 51984

    Public Shared ReadOnly Property ポート番号() As Integer
        Get
            Return port_number
        End Get
    End Property
End Class
