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

	''' <summary>
	''' Per-worker error record shared by Setup and Exec; each of them reallocates it, so calling
	''' Exec discards the errors that Setup recorded.
	''' </summary>
	Protected TheStatus() As AStatus

	''' <summary>
	''' Calculation call shape: one input record in, one output record out.
	''' </summary>
	Delegate Function CalcST_Delegate(ByVal The入力 As A入力ST) As A出力ST

	Delegate Function SetST_Delegate(ByVal The入力 As Aデータ) As Boolean

	''' <summary>
	''' ワーカー i のシングルトン
	''' </summary>
	Protected Function GetCalcST(ByVal i As Integer) As Class4Singleton
		' Builds a proxy for the CalcST endpoint on worker machine i at the configured port; each
		' call makes a new proxy.
		Return CType(Activator.GetObject(GetType(Class4Singleton), _
		 "tcp://" & ClientEnvironments.refMachines(i) & ":" & RemoteEnvironments.ポート番号 & "/CalcST"), Class4Singleton)
	End Function

	''' <summary>
	''' 各ワーカーのシングルトンにテーブルを同時に渡す
	''' </summary>
	Public Function Setup(ByVal NumOfProc As Integer, ByVal data As Aデータ) As Boolean()
		Dim i As Integer
		' A worker whose DataSet call throws keeps False here, with the reason in TheStatus.
		Dim ret(NumOfProc - 1) As Boolean
		Dim sets(NumOfProc - 1) As SetST_Delegate
		Dim ar(NumOfProc - 1) As IAsyncResult
		ReDim TheStatus(NumOfProc - 1)
		For i = 0 To NumOfProc - 1
			sets(i) = New SetST_Delegate(AddressOf GetCalcST(i).DataSet)
			' Every worker receives the same data object, and all sends start before any result is
			' collected.
			ar(i) = sets(i).BeginInvoke(data, Nothing, Nothing)
		Next i
		For i = 0 To NumOfProc - 1
			Try
				ret(i) = sets(i).EndInvoke(ar(i))
			Catch e As Exception
				TheStatus(i).error_message = e.Message
				TheStatus(i).error_flag = True
			End Try
		Next i
		Return ret
	End Function

	''' <summary>
	''' 各ワーカーの計算を同時に開始し、すべての結果を集める
	''' </summary>
	Public Function Exec(ByVal NumOfProc As Integer, ByVal input() As A入力ST) As A出力ST()
		Dim i As Integer
		Dim output(NumOfProc - 1) As A出力ST
		Dim calc(NumOfProc - 1) As CalcST_Delegate
		Dim ar(NumOfProc - 1) As IAsyncResult
		ReDim TheStatus(NumOfProc - 1)
		For i = 0 To NumOfProc - 1
			' Slot i of input goes to worker i, so input needs at least NumOfProc entries.
			calc(i) = New CalcST_Delegate(AddressOf GetCalcST(i).OneProc)
			ar(i) = calc(i).BeginInvoke(input(i), Nothing, Nothing)
		Next i
		For i = 0 To NumOfProc - 1
			Try
				' Blocks until worker i finishes; if its call fails, output(i) stays Nothing and
				' TheStatus(i) holds the message.
				output(i) = calc(i).EndInvoke(ar(i))
			Catch e As Exception
				TheStatus(i).error_message = e.Message
				TheStatus(i).error_flag = True
			End Try
		Next i
		Return output
	End Function


End Class
