''' <summary>
''' Prints what TestSC and TestST return when given ClientEnvironments.搭載プロセッサ数.
''' </summary>
Module Example
	Sub Main()
		Dim master As New RemotingMaster
		Console.Write(master.TestSC(ClientEnvironments.搭載プロセッサ数))
		Console.Write(master.TestST(ClientEnvironments.搭載プロセッサ数))
	End Sub
End Module
