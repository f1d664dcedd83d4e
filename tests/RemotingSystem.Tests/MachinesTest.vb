' Compiled against 002's ClientEnvironments here and against 004's in RemotingClient.Tests.
<Collection("machines")>
Public Class MachinesTest
    <Fact>
    Public Sub EachNonBlankLineNamesOneMachine()
        ' Mixes CRLF and LF endings and ends with a blank line, so exactly two names should be
        ' read.
        File.WriteAllText("machines", "alpha" & vbCrLf & "beta" & vbLf & vbLf)
        Assert.True(ClientEnvironments.loadfile())
        Assert.Equal(2, ClientEnvironments.マシン数)
        Assert.Equal(2, ClientEnvironments.搭載プロセッサ数)
        Assert.Equal({"alpha", "beta"}, ClientEnvironments.refMachines.Take(2))
    End Sub

    <Fact>
    Public Sub WithoutTheFileOnlyLocalhost()
        File.Delete("machines")
        ' Without the file, loadfile returns False and leaves localhost as the only machine.
        Assert.False(ClientEnvironments.loadfile())
        Assert.Equal(1, ClientEnvironments.マシン数)
        Assert.Equal("localhost", ClientEnvironments.refMachines(0))
    End Sub
End Class
