''' <summary>
''' Runs the login dialog and, when it first appears, makes sure the "在外移転" change reason exists in
''' the master tables. On load it clears the inputs and shows the latest roll registration date in
''' Japanese era form. On Shown, it looks up 在外移転 in the 異動事由 master and asks the user to confirm.
''' If confirmed, it updates display priorities from the 「４か月抹消」 entry and inserts 在外移転 in one
''' transaction, then adds the matching import-item rows under Z2 and then Z3. Login trims and
''' checks both fields, searches for the user, copies the first match into ユーザー, and closes with
''' DialogResult.OK.
''' </summary>
Public Class frmログイン
    Inherits EturanKanri.frmベース

    '==========================================================================================
    '   【変数】
    '------------------------------------------------------------------------------------------
    Friend ユーザー As Cユーザー管理.stユーザー

    Friend Sub New()

        InitializeComponent()

    End Sub

    '------------------------------------------------------------------------------
    '機能：フォームロード時の処理
    '引数：なし
    '戻値：なし
    '備考：
    '------------------------------------------------------------------------------
    Private Sub frmログイン_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '画面表示初期設定
        画面初期設定()

    End Sub

    ''' <summary>
    ''' Shown fires after Load, so the confirmation dialog opens over a visible form; the Boolean
    ''' result is discarded and failures surface only through the message boxes inside.
    ''' </summary>
    Private Sub frmログイン_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        '在外移転分を追加
        マスタ登録_在外移転()

    End Sub
    '------------------------------------------------------------------------------
    '機能：画面表示初期設定
    '引数：なし
    '戻値：なし
    '備考：
    '------------------------------------------------------------------------------
    Private Sub 画面初期設定()

        Dim objDB As C選挙人台帳管理
        Dim strMsg As String

        ' Cleared before the lookup so that, if the date query fails, the label stays blank while
        ' the form still opens after the error message.
        With Me

            .lbl名簿最新登録日.Text = ""
            .txtパスワード.Text = ""
            .txtユーザーID.Text = ""

        End With

        '選挙人台帳管理クラスのインスタンス生成
        objDB = New C選挙人台帳管理

        With objDB

            If .登録済最新登録日取得() Then

                '最新名簿登録日の表示
                lbl名簿最新登録日.Text = .最新名簿登録日_和暦

            Else

                strMsg = "最新名簿登録日の取得でエラーが発生しました。"
                ' The fixed text is passed with the DB object's エラー内容 to メッセージ編集 to build the
                ' final error message.
                strMsg = mdlメイン.メッセージ編集(strMsg, .エラー内容)

                mdlメイン.メッセージ表示_エラー(strMsg, "")

            End If

        End With

    End Sub

    '------------------------------------------------------------------------------
    '機能：キャンセルボタンクリック時の処理
    '引数：なし
    '戻値：なし
    '備考：
    '------------------------------------------------------------------------------
    Private Sub cmdキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdキャンセル.Click

    End Sub

    '------------------------------------------------------------------------------
    '機能：ログインボタンクリック時の処理
    '引数：なし
    '戻値：なし
    '備考：
    '------------------------------------------------------------------------------
    Private Sub cmdログイン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdログイン.Click

        Dim strユーザーID As String
        Dim strパスワード As String
        Dim strRtn As String

        strユーザーID = ""
        strパスワード = ""
        strRtn = ""

        ' 入力チェック fills both strings through ByRef; an empty return means both fields are
        ' non-blank, and input problems are shown as warnings while lookup problems below are
        ' shown as errors.
        strRtn = 入力チェック(strユーザーID, strパスワード)

        If strRtn <> "" Then

            mdlメイン.メッセージ表示_警告(strRtn, "")

            Exit Sub

        End If

        strRtn = ログインユーザーチェック(strユーザーID, strパスワード)

        If strRtn <> "" Then

            mdlメイン.メッセージ表示_エラー(strRtn, "")

            Exit Sub

        End If

        '成功したのでOKで閉じる
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' DialogResult is set before Close so the caller of ShowDialog receives OK only on a
        ' successful login.
        Me.Close()

    End Sub

    '------------------------------------------------------------------------------
    '機能：入力チェック
    '引数：strユーザーID返却用、strパスワード返却用
    '戻値：strMsg:""なら成功、""以外ならメッセージ出力だけして再入力
    '備考：
    '------------------------------------------------------------------------------
    Private Function 入力チェック(ByRef strユーザーID As String, ByRef strパスワード As String) As String

        Dim strMsg As String

        strMsg = ""

        With Me.txtユーザーID

            ' Trim means an ID of only spaces counts as empty, and focus moves to the first empty
            ' field.
            strユーザーID = Trim(.Text)

            If strユーザーID = "" Then

                strMsg = "ユーザーIDを入力してください。"
                .Focus()

            End If

        End With

        ' The password is checked only when the ID passed, so at most one message is returned and
        ' strパスワード stays "" when the ID is missing.
        If strMsg = "" Then

            With Me.txtパスワード

                strパスワード = Trim(.Text)

                If strパスワード = "" Then

                    strMsg = "パスワードを入力してください。"
                    .Focus()

                End If

            End With

        End If

        Return strMsg

    End Function

    '------------------------------------------------------------------------------
    '機能：ログインユーザーチェック
    '引数：入力されたユーザーID/パスワード
    '戻値：strMsg:""なら成功、""以外ならエラーメッセージ
    '備考：
    '------------------------------------------------------------------------------
    Private Function ログインユーザーチェック(ByVal strユーザーID As String, ByVal strパスワード As String) As String

        Dim objDB As New Cユーザー管理
        Dim strMsg As String

        strMsg = ""

        With objDB

            ' False means the query itself failed; a successful query with zero rows means no
            ' matching user.
            If .ユーザー検索(strユーザーID, strパスワード) = False Then

                strMsg = "ユーザー情報の取得でエラーが発生しました。"
                strMsg = mdlメイン.メッセージ編集(strMsg, .エラー内容)

            Else

                If .ユーザー件数 = 0 Then

                    strMsg = "入力されたユーザーID、パスワードのユーザーは登録されていません。"

                Else

                    ' If several rows match, only the first one is copied.
                    With .ユーザー(0)

                        'グローバルなユーザーに値をコピー
                        ユーザー.ユーザーID = .ユーザーID
                        ユーザー.パスワード = .パスワード
                        ユーザー.ユーザー区分 = .ユーザー区分

                    End With

                End If

            End If

        End With

        Return strMsg

    End Function

    '------------------------------------------------------------------------------
    '機能：異動事由マスタ・取込項目マスタへの在外移転の登録
    '　　：異動事由マスタは、既存の「４か月抹消」の表示優先順位を基に表示優先順位を更新して登録する。
    '　　：【取込項目マスタについて】
    '　　：Z2管理区分は新規用
    '　　：Z3管理区分は異動用
    '引数：なし
    '戻値：True:登録成功、False:失敗
    '備考：
    '------------------------------------------------------------------------------
    Private Function マスタ登録_在外移転() As Boolean

        Dim blnRtn As Boolean
        Dim objDB As C異動事由マスタ
        Dim strMsg As String
        Dim strTitle As String
        Dim blnトランザクション As Boolean
        Dim strChangeCode異動事由区分 As String
        Dim strChangeCode異動事由 As String

        ' blnトランザクション becomes True only when 在外移転 is confirmed present in the 異動事由 master, either
        ' already there or just committed; only then are import-item rows added.
        blnRtn = False
        strTitle = ""
        blnトランザクション = False

        '更新したい項目を設定
        strChangeCode異動事由区分 = mdlメイン.ChangeCodeKind01.在外移転.ToString("d")
        strChangeCode異動事由 = ""

        'DBクラスのインスタンス生成
        objDB = New C異動事由マスタ

        '------------------------------------------------------------------------------------------
        '   【在外移転】の登録状態取得
        '------------------------------------------------------------------------------------------
        strTitle = "異動事由マスタの「在外移転」の登録状態取得"

        blnRtn = objDB.項目名Key検索("10", strChangeCode異動事由区分, "", "", "")

        If blnRtn = True Then

            ' If the user declines the confirmation, blnRtn is still True from the search and
            ' blnトランザクション stays False, so no error is shown and no import rows are added.
            If objDB.項目名件数 <> 0 Then

                '登録されていた、その場合は何もしない
                blnトランザクション = True

            Else

                '------------------------------------------------------------------------------------------
                '   未登録なので登録
                '------------------------------------------------------------------------------------------
                If mdlメイン.メッセージ表示_確認("異動事由マスタに「在外移転」を登録し、表示優先順位を更新します。" _
                                & ControlChars.CrLf & "実行してよろしいですか？", "") = True Then

                    '------------------------------------------------------------------------------------------
                    '   【４か月抹消】の登録状態取得
                    '------------------------------------------------------------------------------------------
                    strTitle = "異動事由マスタの「４か月抹消」の登録状態取得"

                    blnRtn = objDB.項目名Key検索("10", mdlメイン.ChangeCodeKind01.四ヶ月抹消.ToString("d"), "", "", "")

                    If blnRtn = True Then

                        If objDB.項目名件数 = 0 Then

                            ' This path also leaves blnRtn True, so after the warning no error is
                            ' shown and the import masters are not touched.
                            strMsg = "異動事由マスタに「４か月抹消」が未登録のため、「在外移転」を登録できません。"

                            mdlメイン.メッセージ表示_警告(strMsg, "")

                        Else

                            '「４か月抹消」の優先順位
                            strChangeCode異動事由 = objDB(0).サブアイテム１

                            '更新処理はトランザクションで
                            strTitle = "異動事由マスタ更新の開始"
                            ' The priority update and the insert share one transaction so a failed
                            ' insert does not leave priorities shifted.
                            blnRtn = objDB.BeginTrans()

                            If blnRtn = True Then

                                strTitle = "異動事由マスタの優先順位更新"
                                ' The priority value read from 「４か月抹消」 is used both to update
                                ' existing priorities and as the new row's value on the next
                                ' insert.
                                blnRtn = objDB.表示優先順位更新(strChangeCode異動事由)

                                If blnRtn = True Then

                                    '優先順位更新が成功したら異動事由マスタに「在外移転」を登録
                                    strTitle = "異動事由マスタへの「在外移転」の登録"
                                    blnRtn = objDB.異動事由登録(strChangeCode異動事由区分, "", strChangeCode異動事由)

                                End If

                                ' Reached with False either when the priority update failed
                                ' (insert skipped) or when the insert failed; both cases roll
                                ' back.
                                If blnRtn = True Then

                                    blnRtn = objDB.CommitTrans()

                                    ' If CommitTrans fails, blnRtn is False and the error below
                                    ' still names the insert step as the failing title.
                                    If blnRtn = True Then blnトランザクション = True

                                Else

                                    ' The rollback result is not checked; the error message below
                                    ' reports the step held in strTitle.
                                    objDB.RollbackTrans()

                                End If

                            End If

                        End If

                    End If

                End If

            End If

        End If

        '失敗
        If blnRtn = False Then

            ' strTitle always holds the last step attempted, so the message names where the
            ' failure happened.
            strMsg = strTitle & "でエラーが発生しました。" & vbCrLf & objDB.エラー内容
            mdlメイン.メッセージ表示_エラー(strMsg, "")

        Else

            '異動事由マスタに「在外移転」がある場合は取込項目マスタにも登録
            If blnトランザクション = True Then

                '管理区分は【Z2】(新規用)
                blnRtn = 取込項目マスタ在外移転登録("Z2")

                ' Z3 is tried only if Z2 succeeded; each call shows its own error, so nothing more
                ' is reported here.
                If blnRtn = True Then

                    '管理区分は【Z3】(異動用)
                    blnRtn = 取込項目マスタ在外移転登録("Z3")

                End If

            End If

        End If

        ' Returns True also when the user declined or 「４か月抹消」 was missing, since those paths do
        ' not set blnRtn to False.
        Return blnRtn

    End Function

    '------------------------------------------------------------------------------
    '機能：取込項目マスタに在外移転を登録
    '引数：str管理区分 Z2:新規用、Z3:異動用
    '戻値：True:登録成功、False:失敗
    '備考：登録済みの場合は何もしない
    '------------------------------------------------------------------------------
    Private Function 取込項目マスタ在外移転登録(ByVal str管理区分 As String) As Boolean

        Dim blnRtn As Boolean
        Dim objDB As C項目名管理
        Dim strTitle As String
        Dim strChangeCode異動事由区分 As String
        Dim strマスタ名 As String
        Dim arrData() As C項目名管理.st項目名
        Dim strMsg As String

        blnRtn = False
        strTitle = ""

        '異動事由マスタと取込項目マスタは別テーブルだが
        '数字部分は対になるようにしている
        strChangeCode異動事由区分 = "3" & mdlメイン.ChangeCodeKind01.在外移転.ToString("d")

        'ユーザーの画面ではホスト取込項目の新規用、異動用という名称で管理している
        strマスタ名 = "ホスト取込項目" & IIf(str管理区分 = "Z2", "新規用", "異動用").ToString & "マスタ"

        '項目名マスタDBクラスのインスタンス生成
        objDB = New C項目名管理

        '------------------------------------------------------------------------------------------
        '   【在外移転】の登録状態取得
        '------------------------------------------------------------------------------------------
        strTitle = strマスタ名 & "の「在外移転」の登録状態取得"

        blnRtn = objDB.項目名Key検索(str管理区分, strChangeCode異動事由区分, "", "", "")

        ' Inserts only when the search succeeded and found nothing; an existing row leaves blnRtn
        ' True with no change, and a failed search falls through to the error message.
        If blnRtn = True AndAlso objDB.項目名件数 = 0 Then

            '未登録なので登録
            strTitle = strマスタ名 & "への「在外移転」の登録"

            ' A single-element array is built because the register method takes an array of rows.
            ReDim arrData(0)

            Dim intIdx As Integer = 0

            arrData(intIdx).管理区分 = str管理区分
            arrData(intIdx).キー１ = strChangeCode異動事由区分
            arrData(intIdx).キー２ = "0"
            arrData(intIdx).キー３ = "0"
            arrData(intIdx).翻訳１ = "異動事由：在外移転"
            arrData(intIdx).翻訳２ = "jiyu"
            arrData(intIdx).翻訳３ = "s2"

            blnRtn = objDB.項目名配列データ登録(arrData)

        End If

        '失敗
        If blnRtn = False Then

            strMsg = strTitle & "でエラーが発生しました。" & vbCrLf & objDB.エラー内容
            mdlメイン.メッセージ表示_エラー(strMsg, "")

        End If

        ' False only when the search or the insert failed, after the error has already been shown.
        Return blnRtn

    End Function


End Class
