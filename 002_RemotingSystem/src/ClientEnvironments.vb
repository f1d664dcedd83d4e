' Reads machine names, one per line, from a file named machines relative to the current directory.
' It exposes the names, their count and an equal processor count through shared properties. Each
' property loads the file lazily, and creating the shared instance loads it when the class
' initializes. On failure the loaded flag stays false, so each later property read tries the file
' again.
Option Explicit On

Imports System
Imports System.Collections
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Remoting.Channels.Http
Imports System.IO
Imports System.Text

Public Class ClientEnvironments

	Protected Shared _搭載プロセッサ数 As Integer
	Protected Shared _refMachines() As String
	Protected Shared _マシン数 As Integer
	Protected Shared filename As String = "machines"
	Protected Shared isLoaded As Boolean = False
	Private Shared instance As ClientEnvironments = New ClientEnvironments

	Public Shared ReadOnly Property 搭載プロセッサ数() As Integer
		Get
			If (Not isLoaded) Then
				loadfile()
			End If
			Return _搭載プロセッサ数
		End Get
	End Property
	Public Shared ReadOnly Property refMachines() As String()
		Get
			If Not isLoaded Then
				loadfile()
			End If
			Return _refMachines
		End Get
	End Property
	Public Shared ReadOnly Property マシン数() As Integer
		Get
			If (Not isLoaded) Then
				loadfile()
			End If
			Return _マシン数
		End Get
	End Property

	Private Sub New()
		loadfile()
	End Sub
	Protected Shared Function ConvertStringToByteArray(ByVal s As String) As Byte()
		Dim utfObject As UnicodeEncoding = New UnicodeEncoding
		Return utfObject.GetBytes(s)
	End Function

	Public Shared Function loadfile() As Boolean
		Try

			Dim fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
			Dim sr As StreamReader = New StreamReader(fs)
			Dim content As String = sr.ReadToEnd
			Dim Lines() As String = content.Split(ControlChars.Lf)
			Dim enumerator As IEnumerator = Lines.GetEnumerator
			Dim cur As String

			' The array is sized to the raw line count, so slots past the machine count stay
			' Nothing; for example, text "a\r\nb\r\n" gives three lines, two names and one empty
			' slot.
			ReDim _refMachines(Lines.Length - 1)
			_マシン数 = 0
			While enumerator.MoveNext
				cur = CStr(enumerator.Current)
				' Dropping everything from the first carriage return handles CRLF files, and lines
				' that end up empty are skipped without using a slot.
				Dim s() As String = cur.Split(ControlChars.Cr)
				If s(0).Length > 0 Then				'データがある場合
					_refMachines(_マシン数) = s(0)
					_マシン数 = _マシン数 + 1
				End If
			End While
			_搭載プロセッサ数 = _マシン数

			sr.Close()
			fs.Close()

			Debug.WriteLine("マシン数=" & _マシン数.ToString())
			isLoaded = True
			Return True

		Catch
			' The fallback reports one machine while the array holds two localhost entries.
			_搭載プロセッサ数 = 1
			_マシン数 = 1
			ReDim _refMachines(1)
			_refMachines(0) = "localhost"
			_refMachines(1) = "localhost"
			Return False
		End Try


	End Function

End Class
