Imports System.ServiceProcess

Public Class Servicer
    Inherits System.ServiceProcess.ServiceBase

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose( _
        ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' メインエントリ ポイント
    <MTAThread()> _
    Shared Sub Main()
        ' ServiceBase.Run hands the services to the service control manager, which later calls
        ' OnStart.
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' ここで複数の NT サービスを 1 つのプロセスで実行できます。
        ' ServiceBase クラスから派生します。
        '
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New Servicer}

        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    Private components As System.ComponentModel.IContainer
    '注: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使って変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Timer1 = New System.Windows.Forms.Timer(components)
        '
        'Servicer
        '
        Me.ServiceName = "Servicer"

    End Sub

#End Region

    Protected Overrides Sub OnStart(ByVal args() As String)

        Dim channel As System.Runtime.Remoting.Channels.Tcp.TcpChannel
        Dim properties As System.Collections.IDictionary
        Dim provider As System.Runtime.Remoting.Channels.BinaryServerFormatterSinkProvider

        provider = _
         New System.Runtime.Remoting.Channels.BinaryServerFormatterSinkProvider
        ' Low lets the binary formatter deserialize only basic types in incoming calls, not
        ' arbitrary serializable objects or object references.
        provider.TypeFilterLevel = _
         System.Runtime.Serialization.Formatters.TypeFilterLevel.Low
        properties = New System.Collections.Hashtable
        properties("port") = RemoteEnvironments.ポート番号

        ' Nothing leaves the client sink chain at its default; only the port is set.
        channel = New System.Runtime.Remoting.Channels.Tcp.TcpChannel( _
         properties, Nothing, provider)
        System.Runtime.Remoting.Channels.ChannelServices.RegisterChannel( _
         channel)
        ' SingleCall creates a new Class4SingleCall for every call, so no state survives between
        ' calls.
        System.Runtime.Remoting.RemotingConfiguration.RegisterWellKnownServiceType( _
         GetType(Class4SingleCall), _
         "CalcSC", _
         System.Runtime.Remoting.WellKnownObjectMode.SingleCall)

        ' Singleton serves all clients from one Class4Singleton instance, so its state is shared
        ' across callers.
        System.Runtime.Remoting.RemotingConfiguration.RegisterWellKnownServiceType( _
         GetType(Class4Singleton), _
         "CalcST", _
         System.Runtime.Remoting.WellKnownObjectMode.Singleton)
    End Sub

    Protected Overrides Sub OnStop()
    End Sub

End Class
