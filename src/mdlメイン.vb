''' <summary>
''' Starts the program and wraps MessageBox for the forms. Main shows the login form modally, and
''' the program ends once that form closes. The error, warning and confirm helpers differ only in
''' their buttons and icon, and only the confirm helper returns the answer. メッセージ編集 puts a message
''' and an error text on separate lines, which is the layout the tests expect for database errors.
''' ChangeCodeKind01 maps reason codes 23 and 24 to names, and C異動事由マスタ uses those names as a
''' default reason name.
''' </summary>
Module mdlメイン

    '==========================================================================================
    '   【異動事由区分】
    '------------------------------------------------------------------------------------------
    Public Enum ChangeCodeKind01
        四ヶ月抹消 = 23
        在外移転 = 24
    End Enum

    '------------------------------------------------------------------------------
    '機能：プログラムの開始
    '引数：なし
    '戻値：なし
    '備考：ログイン画面を閉じたら終了する
    '------------------------------------------------------------------------------
    Public Sub Main()

        Using frm As New frmログイン

            frm.ShowDialog()

        End Using

    End Sub

    '------------------------------------------------------------------------------
    '機能：メッセージの編集
    '引数：メッセージ、エラー内容
    '戻値：メッセージの次の行にエラー内容を付けた文字列
    '備考：
    '------------------------------------------------------------------------------
    Public Function メッセージ編集(ByVal strMsg As String, ByVal strエラー内容 As String) As String

        ' For example, "A" and "B" give "A", a CRLF, then "B"; an empty error text leaves a
        ' trailing line break.
        Return strMsg & vbCrLf & strエラー内容

    End Function

    '------------------------------------------------------------------------------
    '機能：エラーメッセージの表示
    '引数：メッセージ、タイトル
    '戻値：なし
    '備考：
    '------------------------------------------------------------------------------
    Public Sub メッセージ表示_エラー(ByVal strMsg As String, ByVal strTitle As String)

        MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    '------------------------------------------------------------------------------
    '機能：警告メッセージの表示
    '引数：メッセージ、タイトル
    '戻値：なし
    '備考：
    '------------------------------------------------------------------------------
    Public Sub メッセージ表示_警告(ByVal strMsg As String, ByVal strTitle As String)

        MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

    '------------------------------------------------------------------------------
    '機能：確認メッセージの表示
    '引数：メッセージ、タイトル
    '戻値：True:はい、False:いいえ
    '備考：
    '------------------------------------------------------------------------------
    Public Function メッセージ表示_確認(ByVal strMsg As String, ByVal strTitle As String) As Boolean

        Return MessageBox.Show(strMsg, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes

    End Function

End Module
