' Holds an array of error-status records and two delegate types: one maps A入力ST to A出力ST, the
' other takes Aデータ and returns Boolean.
Imports RemotingSystem
Public Class RemotingClientST
    Public Structure AStatus
        Dim error_message As String
        Dim error_flag As Boolean
    End Structure
    Protected TheStatus() As AStatus

    Public Delegate Function CalcST_Delegate(ByVal The入力 As A入力ST) As A出力ST
    Public Delegate Function SetST_Delegate(ByVal The入力 As Aデータ) As Boolean
End Class
