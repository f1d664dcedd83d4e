' Starts RemotingServer.exe as the README does, and ends it after the tests.
Public Class ServerFixture
    Implements IDisposable
    ''' <summary>
    ''' GetFullPath fixes the lock path once, when the fixture is built; mono-service is told to
    ''' write it through -l:, and Dispose reads the server's process id back from the same file.
    ''' </summary>
    Private ReadOnly lockfile As String = Path.GetFullPath("RemotingServer.lock")

    Public Sub New()
        Run("mono-service", "-l:" & lockfile & " " & GetType(Servicer).Assembly.Location)
        ' Polls up to 100 times, 100 ms apart (about ten seconds), until the server port accepts a
        ' TCP connection; if it never does, the constructor still returns without error.
        For i As Integer = 1 To 100
            Try
                Using client As New Net.Sockets.TcpClient("localhost", RemoteEnvironments.ポート番号)
                End Using
                ' The first connection that succeeds ends the wait.
                Return
            Catch e As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ' Under Mono a shell-executed start hands back a process that has already exited.
    Private Shared Sub Run(ByVal fileName As String, ByVal arguments As String)
        Dim info As New ProcessStartInfo(fileName, arguments)
        info.UseShellExecute = False
        Process.Start(info).WaitForExit()
    End Sub

    ' kill, as the README stops the server: mono-service then removes its lock file.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The lock file holds the server's process id as text; Trim drops any surrounding
        ' whitespace before CInt.
        Dim server As Process = Process.GetProcessById(CInt(File.ReadAllText(lockfile).Trim()))
        Run("kill", server.Id.ToString())
        ' kill returns once the signal is sent, so the fixture also waits for the server process
        ' itself to end.
        server.WaitForExit()
    End Sub
End Class

''' <summary>
''' Sharing the "machines" collection keeps this class from running alongside MachinesTest, since
''' both rewrite the same machines file.
''' </summary>
<Collection("machines")>
Public Class CalcTest
    Implements IClassFixture(Of ServerFixture)
    Private ReadOnly master As RemotingMaster

    Public Sub New()
        ' Three localhost lines give three workers, all on the one fixture server; loadfile must
        ' read them before RemotingMaster is built.
        File.WriteAllText("machines", "localhost" & vbLf & "localhost" & vbLf & "localhost" & vbLf)
        ClientEnvironments.loadfile()
        master = New RemotingMaster()
    End Sub

    <Fact>
    Public Sub TestSCSpreadsOneCallPerWorker()
        Assert.Equal("1000" & vbCrLf & "1002" & vbCrLf & "1004" & vbCrLf, master.TestSC(ClientEnvironments.搭載プロセッサ数))
    End Sub

    <Fact>
    Public Sub TestSTReadsTheTableHandedToEachWorker()
        ' The worker count 3 is passed directly here rather than taken from ClientEnvironments.
        Assert.Equal("4000" & vbCrLf & "4003" & vbCrLf & "4006" & vbCrLf, master.TestST(3))
    End Sub

    <Fact>
    Public Sub AWorkerWhoseCallThrowsLeavesItsOutputEmpty()
        Dim client As New RemotingClientST
        Dim f As New Aデータ
        f.Table = {4000.0}
        ' Setup returns one True for each of the two workers set up.
        Assert.Equal({True, True}, client.Setup(2, f))
        ' Table holds a single value, so the call at index 1 is the one expected to throw.
        Dim output() As A出力ST = client.Exec(2, {New A入力ST With {.index = 0}, New A入力ST With {.index = 1}})
        Assert.Equal(4000.0, output(0).answer)
        Assert.Null(output(1))
    End Sub
End Class
