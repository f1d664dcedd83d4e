' Loads host names from the file named by filename and exposes them through shared read-only
' properties: the host array, the host count, and a processor count derived from it. Each property
' getter calls loadfile while isLoaded is False. The private singleton's constructor also runs a
' first load during type initialization.
Imports System.IO

Public Class ClientEnvironments
#Region "公開プロパティ"
    Protected Shared _搭載プロセッサ数 As Integer
    Public Shared ReadOnly Property 搭載プロセッサ数() As Integer
        Get
            If isLoaded = False Then
                loadfile()
            End If
            Return _搭載プロセッサ数
        End Get
    End Property

    Protected Shared _refMachines() As String
    Public Shared ReadOnly Property refMachines() As String()
        Get
            If isLoaded = False Then
                loadfile()
            End If
            Return _refMachines
        End Get
    End Property

    Protected Shared _マシン数 As Integer
    Public Shared ReadOnly Property マシン数() As Integer
        Get
            If isLoaded = False Then
                loadfile()
            End If
            Return _マシン数
        End Get
    End Property
#End Region

#Region "共有フィールド"
    Protected Shared filename As String = "machines"
    Protected Shared isLoaded As Boolean = False
#End Region

#Region "自身のインスタンスを提供"
    ''' <summary>
    ''' Shared initializers run in declaration order, so filename and isLoaded are already set when
    ''' this constructor calls loadfile.
    ''' </summary>
    Private Shared instance As New ClientEnvironments
    Private Sub New()
        loadfile()
    End Sub
#End Region

#Region "ヘルパー関数"
    Protected Shared Function ConvertStringToByteArray(ByVal s As String) As Byte()
        Dim encoding As New System.Text.UnicodeEncoding()
        Return encoding.GetBytes(s)
    End Function
#End Region

#Region "公開メソッド"
    Public Shared Function loadfile() As Boolean
        Try
            Dim fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
            Dim sr As New StreamReader(fs)

            Dim s As String = sr.ReadToEnd
            Dim lines() As String 'の各行
            Dim parts() As String 'の文節
            ' Each LF ends a line, and keeping only the text before the first CR drops a CRLF's
            ' CR. Lines that come out empty are skipped.
            lines = s.Split(ControlChars.Lf)
            Dim enumerator As System.Collections.IEnumerator = lines.GetEnumerator
            Dim line As String
            ' The array is sized to the raw line count, so slots past _マシン数 stay Nothing. For
            ' "a\r\nb\r\n" there are 3 slots and 2 hosts.
            ReDim _refMachines(lines.Length - 1)
            _マシン数 = 0
            While enumerator.MoveNext
                line = enumerator.Current
                parts = line.Split(ControlChars.Cr)
                If parts(0).Length > 0 Then
                    _refMachines(_マシン数) = parts(0)
                    _マシン数 += 1
                End If
            End While
            _搭載プロセッサ数 = _マシン数 '各ホストには1プロセッサのみ

            sr.Close()
            fs.Close()

            System.Diagnostics.Debug.WriteLine("マシン数=" & _マシン数.ToString)

            isLoaded = True
            Return True
        Catch
            _搭載プロセッサ数 = 1
            _マシン数 = 1
            ReDim _refMachines(1)
            _refMachines(0) = "localhost"
            _refMachines(1) = "localhost"
            Return False
        End Try
    End Function
#End Region

End Class
