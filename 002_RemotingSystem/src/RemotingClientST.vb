Imports System
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Remoting.Channels.Http

Public Class RemotingClientST

	Structure AStatus
		Public error_message As String
		Public error_flag As Boolean

	End Structure

	Protected TheStatus() As AStatus

	''' <summary>
	''' Calculation call shape: one input record in, one output record out.
	''' </summary>
	Delegate Function CalcST_Delegate(ByVal The入力 As A入力ST) As A出力ST

	Delegate Function SetST_Delegate(ByVal The入力 As Aデータ) As Boolean


End Class
