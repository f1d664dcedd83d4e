Imports System
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Remoting.Channels.Http

Public Class RemotingClientSC
	Structure AStatus
		Public error_message As String
		Public error_flag As Boolean

	End Structure

	Protected TheStatus() As AStatus

	''' <summary>
	''' Calculation call shape for this client: one input record in, one output record out.
	''' </summary>
	Delegate Function CalcSC_Delegate(ByVal The入力 As A入力SC) As A出力SC

End Class
