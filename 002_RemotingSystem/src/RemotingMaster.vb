' Drives test runs of the remoting clients: the constructor registers a TCP channel, and each test
' builds one indexed input per processor, has the client run them and joins the answers into
' CRLF-separated text. The ST test sends a shared data table through Setup before calling Exec.
Imports System
Imports System.Diagnostics
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp

Public Class RemotingMaster
	Public Sub New()
		Try
			' The parameterless channel acts only as a client and does not listen, and any
			' registration error is only written to debug output.
			Dim channel As TcpChannel = New TcpChannel
			ChannelServices.RegisterChannel(channel)
		Catch e As Exception
			Debug.WriteLine(e.ToString)
		End Try
	End Sub

#Region "クライアント生成型"
	''' <summary>
	''' ・クライアントのインスタンス生成コードのテスト
	''' ・クライアントが複数の機械に分散する
	''' </summary>
	''' <param name="NumOfProc">プロセッサの台数</param>
	Public Function TestSC(ByVal NumOfProc As Integer) As String
		Dim i As Integer
		Dim client As New RemotingClientSC
		Dim ans As String
		'	入力、クライアントにしてみれば入力
		Dim input(NumOfProc - 1) As A入力SC
		For i = 0 To NumOfProc - 1
			input(i) = New A入力SC
			input(i).index = i
		Next i
		'	出力、クライアントにしてみれば出力
		Dim output() As A出力SC = client.Exec(NumOfProc, input)

		For i = 0 To NumOfProc - 1
			' ans starts as Nothing, which VB string concatenation treats as empty; output must
			' hold at least NumOfProc entries.
			ans = ans + output(i).answer.ToString()
			ans = ans + vbCrLf
		Next i
		Return ans
	End Function

	Public Function TestST(ByVal NumOfProc As Integer) As String
		Dim i, j As Integer
		Dim client As RemotingClientST = New RemotingClientST
		'	初期値の設定
		Dim n As Integer = 100
		Dim d(n) As Double
		' 101 values, 4000 to 4300 in steps of 3.
		For i = 0 To n
			d(i) = (i * 3.0) + 4000.0
		Next i
		Dim setup() As Boolean
		Dim ans As String
		Dim f As Aデータ = New Aデータ
		f.Table = d
		' Setup gets the same processor count that Exec gets afterwards.
		setup = client.Setup(NumOfProc, f)
		'	入力、クライアントにしてみれば入力
		Dim input(NumOfProc - 1) As A入力ST
		For j = 0 To NumOfProc - 1
			input(j) = New A入力ST
			input(j).index = j
		Next j
		'	出力、クライアントにしてみれば出力
		Dim output() As A出力ST
		output = client.Exec(NumOfProc, input)

		For j = 0 To NumOfProc - 1
			ans += output(j).answer.ToString()
			ans = ans + vbCrLf
		Next j

		Return ans
	End Function


#End Region

End Class
