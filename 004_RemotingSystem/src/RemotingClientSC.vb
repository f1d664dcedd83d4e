' Holds an array of error-status records and the delegate type that maps A入力SC to A出力SC.
Imports RemotingSystem
Public Class RemotingClientSC
    Public Structure AStatus
        Dim error_message As String
        Dim error_flag As Boolean
    End Structure
    Protected TheStatus() As AStatus

    Public Delegate Function CalcSC_Delegate(ByVal The入力 As A入力SC) As A出力SC

End Class
