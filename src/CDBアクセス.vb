'==========================================================================================
'   データベースアクセスの共通クラス（各DBクラスが継承する）
'   接続文字列は App.config の connectionStrings「EturanKanri」
'==========================================================================================
Public Class CDBアクセス

    '==========================================================================================
    '   【変数】
    '------------------------------------------------------------------------------------------
    Public エラー内容 As String = ""

    ''' <summary>
    ''' Set only between BeginTrans and CommitTrans/RollbackTrans; while it is Nothing, SQL実行 opens
    ''' and closes its own connection for each statement.
    ''' </summary>
    Private m接続 As NpgsqlConnection
    ''' <summary>
    ''' Passed to every command; it is Nothing outside a transaction, so each statement then commits
    ''' on its own.
    ''' </summary>
    Private mトランザクション As NpgsqlTransaction

    '------------------------------------------------------------------------------
    '機能：トランザクションの開始
    '引数：なし
    '戻値：True:成功、False:失敗
    '備考：CommitTrans/RollbackTrans までの更新は同じ接続で行う
    '------------------------------------------------------------------------------
    Public Function BeginTrans() As Boolean

        ' If opening the connection or BeginTransaction throws, トランザクション終了 disposes any stored
        ' connection and clears both fields, which puts the object back in per-call mode.
        Try
            m接続 = 接続()
            mトランザクション = m接続.BeginTransaction()
            Return True
        Catch ex As Exception
            エラー内容 = ex.Message
            トランザクション終了()
            Return False
        End Try

    End Function

    '------------------------------------------------------------------------------
    '機能：トランザクションの確定
    '引数：なし
    '戻値：True:成功、False:失敗
    '備考：
    '------------------------------------------------------------------------------
    Public Function CommitTrans() As Boolean

        ' Finally releases the connection whether or not Commit succeeds; with no open
        ' transaction, the Nothing field makes Commit throw, which is caught and returns False.
        Try
            mトランザクション.Commit()
            Return True
        Catch ex As Exception
            エラー内容 = ex.Message
            Return False
        Finally
            トランザクション終了()
        End Try

    End Function

    '------------------------------------------------------------------------------
    '機能：トランザクションの取消
    '引数：なし
    '戻値：True:成功、False:失敗
    '備考：失敗した更新のエラー内容は残す
    '------------------------------------------------------------------------------
    Public Function RollbackTrans() As Boolean

        ' エラー内容 is not set here, so a caller can roll back after a failed update and still show
        ' that update's message.
        Try
            mトランザクション.Rollback()
            Return True
        Catch ex As Exception
            Return False
        Finally
            トランザクション終了()
        End Try

    End Function

    '------------------------------------------------------------------------------
    '機能：SQLの実行（検索）
    '引数：SQL（値は $1, $2 …）、検索結果を入れる DataTable、値
    '戻値：True:成功、False:失敗
    '備考：
    '------------------------------------------------------------------------------
    Protected Function 検索実行(ByVal strSQL As String, ByVal dt As DataTable, ByVal ParamArray 値() As Object) As Boolean

        Return SQL実行(strSQL, 値, Sub(cmd) dt.Load(cmd.ExecuteReader()))

    End Function

    '------------------------------------------------------------------------------
    '機能：SQLの実行（更新）
    '引数：SQL（値は $1, $2 …）、値
    '戻値：True:成功、False:失敗
    '備考：
    '------------------------------------------------------------------------------
    Protected Function 更新実行(ByVal strSQL As String, ByVal ParamArray 値() As Object) As Boolean

        ' The affected-row count is discarded, so an UPDATE that matches no rows still returns
        ' True.
        Return SQL実行(strSQL, 値, Sub(cmd) cmd.ExecuteNonQuery())

    End Function

    Private Function SQL実行(ByVal strSQL As String, ByVal 値() As Object, ByVal 処理 As Action(Of NpgsqlCommand)) As Boolean

        Dim con As NpgsqlConnection = m接続

        Try
            ' Outside a transaction a fresh connection is opened; if that throws, con stays
            ' Nothing and the Catch records the message.
            If con Is Nothing Then con = 接続()

            Using cmd As New NpgsqlCommand(strSQL, con, mトランザクション)

                ' The parameters have no names, so Npgsql binds them by position: the first value
                ' fills $1, the second $2, and so on.
                For Each v As Object In 値
                    cmd.Parameters.Add(New NpgsqlParameter With {.Value = v})
                Next

                処理(cmd)

            End Using

            Return True

        Catch ex As Exception
            エラー内容 = ex.Message
            Return False
        Finally
            ' Only a connection opened in this call is disposed; the transaction's connection is
            ' released by CommitTrans or RollbackTrans.
            If m接続 Is Nothing AndAlso con IsNot Nothing Then con.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Reads the EturanKanri connection string on every call and returns an open connection; a
    ''' missing entry or an unreachable server throws to the caller's Catch.
    ''' </summary>
    Private Function 接続() As NpgsqlConnection

        Dim con As New NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("EturanKanri").ConnectionString)

        con.Open()

        Return con

    End Function

    Private Sub トランザクション終了()

        If m接続 IsNot Nothing Then m接続.Dispose()

        m接続 = Nothing
        mトランザクション = Nothing

    End Sub

End Class
