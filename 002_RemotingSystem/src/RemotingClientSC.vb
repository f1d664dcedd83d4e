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

	''' <summary>
	''' One entry per worker, reallocated on every Exec call; entries for workers whose call
	''' succeeded keep a False flag and a Nothing message.
	''' </summary>
	Protected TheStatus() As AStatus

	''' <summary>
	''' Calculation call shape for this client: one input record in, one output record out.
	''' </summary>
	Delegate Function CalcSC_Delegate(ByVal The入力 As A入力SC) As A出力SC

	''' <summary>
	''' 各ワーカーの計算を同時に開始し、すべての結果を集める
	''' </summary>
	Public Function Exec(ByVal NumOfProc As Integer, ByVal input() As A入力SC) As A出力SC()
		Dim i As Integer
		' Every array is sized by NumOfProc, so input and ClientEnvironments.refMachines must each
		' hold at least NumOfProc entries, and a NumOfProc of 0 returns an empty array.
		Dim output(NumOfProc - 1) As A出力SC
		Dim calc(NumOfProc - 1) As CalcSC_Delegate
		Dim ar(NumOfProc - 1) As IAsyncResult
		ReDim TheStatus(NumOfProc - 1)
		For i = 0 To NumOfProc - 1
			Dim obj As Class4SingleCall = CType(Activator.GetObject(GetType(Class4SingleCall), _
			 "tcp://" & ClientEnvironments.refMachines(i) & ":" & RemoteEnvironments.ポート番号 & "/CalcSC"), Class4SingleCall)
			calc(i) = New CalcSC_Delegate(AddressOf obj.OneProc)
			' All calls are started before any is awaited, so the workers compute at the same
			' time.
			ar(i) = calc(i).BeginInvoke(input(i), Nothing, Nothing)
		Next i
		For i = 0 To NumOfProc - 1
			Try
				' EndInvoke rethrows a failure from worker i's call, and output(i) then stays
				' Nothing.
				output(i) = calc(i).EndInvoke(ar(i))
			Catch e As Exception
				TheStatus(i).error_message = e.Message
				TheStatus(i).error_flag = True
			End Try
		Next i
		Return output
	End Function

End Class
