'
'クラス定義ファイル
'
'(サンプルアプリケーション用なので、このモジュールで全てのクラスを定義する）

'基底クラス
Public MustInherit Class ClassBase
    Inherits MarshalByRefObject

End Class

''' <summary>
''' OneProc reads the table stored by DataSet, so DataSet must run first; until then Theデータ is
''' Nothing.
''' </summary>
Public Class Class4Singleton
    Inherits ClassBase

    'シングルトン
    Protected Theデータ As Aデータ 'このオブジェクトは必ずサーバー上にある

    Function DataSet(ByVal Thisデータ As Aデータ) As Boolean
        Try
            Theデータ = Thisデータ
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function OneProc(ByVal The入力 As A入力ST) As A出力ST
        Dim ReturnData As New A出力ST
        ' The index is used directly as an array position, so one outside Table's bounds throws.
        ReturnData.answer = Theデータ.Table(The入力.index)
        Return ReturnData
    End Function
End Class

Public Class Class4SingleCall
    Inherits ClassBase

    'シングルコール

    Function OneProc(ByVal The入力 As A入力SC) As A出力SC
        Dim ReturnData As New A出力SC
        ' Uses only the input and no stored state; for example, index 5 gives 5 * 2 + 1000 = 1010.
        ReturnData.answer = The入力.index * 2 + 1000
        Return ReturnData
    End Function
End Class

<Serializable()> _
Public Class A入力SC 'シングルコール用の入力データ
    Public index As Integer
End Class

<Serializable()> _
Public Class A入力ST 'シングルトン用の入力データ
    Public index As Integer
End Class

<Serializable()> _
Public Class A出力SC 'シングルコール用の出力データ
    Public answer As Double
End Class

<Serializable()> _
Public Class A出力ST 'シングルトン用の出力
    Public answer As Double
End Class

<Serializable()> _
Public Class Aデータ 'シングルトン側だけで使う
    Public Table() As Double
End Class
