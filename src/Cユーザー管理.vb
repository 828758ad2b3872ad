'==========================================================================================
'   ユーザー管理クラス（ユーザーマスタ）
'==========================================================================================
Public Class Cユーザー管理
    Inherits CDBアクセス

    ''' <summary>
    ''' One matched row of ユーザーマスタ, with every column read as text.
    ''' </summary>
    Public Structure stユーザー
        Public ユーザーID As String
        Public パスワード As String
        Public ユーザー区分 As String
    End Structure

    '==========================================================================================
    '   【変数】
    '------------------------------------------------------------------------------------------
    Private mユーザー As New List(Of stユーザー)

    '------------------------------------------------------------------------------
    '機能：ユーザーの検索
    '引数：ユーザーID、パスワード
    '戻値：True:成功、False:失敗
    '備考：見つかったユーザーはユーザー件数・ユーザー(i)で参照する
    '------------------------------------------------------------------------------
    Public Function ユーザー検索(ByVal strユーザーID As String, ByVal strパスワード As String) As Boolean

        Dim dt As New DataTable

        ' Cleared before the query, so a failed search leaves no rows from an earlier call.
        mユーザー.Clear()

        ' ID and password must both match; no match still returns True with zero rows, so callers
        ' check ユーザー件数.
        If 検索実行("SELECT ユーザーID, パスワード, ユーザー区分 FROM ユーザーマスタ WHERE ユーザーID = $1 AND パスワード = $2", dt, strユーザーID, strパスワード) = False Then Return False

        For Each row As DataRow In dt.Rows
            ' ToString turns a NULL column into an empty string.
            mユーザー.Add(New stユーザー With {.ユーザーID = row("ユーザーID").ToString, .パスワード = row("パスワード").ToString, .ユーザー区分 = row("ユーザー区分").ToString})
        Next

        Return True

    End Function

    Public ReadOnly Property ユーザー件数() As Integer
        Get
            Return mユーザー.Count
        End Get
    End Property

    Public ReadOnly Property ユーザー(ByVal i As Integer) As stユーザー
        Get
            ' An index outside 0 to ユーザー件数 - 1 throws ArgumentOutOfRangeException.
            Return mユーザー(i)
        End Get
    End Property

End Class
