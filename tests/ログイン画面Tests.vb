''' <summary>
''' Drives the login form against the shared database. Each test resets the tables with DB準備, opens
''' the form through ログイン画面表示 and answers every message box via メッセージ応答. It then checks the date
''' label, the form's visibility, the recorded messages and the table contents. Database errors are
''' forced by renaming a table or adding a CHECK constraint, and each change is undone in Finally.
''' The 在外移転 tests require that, after a Yes, loading registers 在外移転 just before 四ヶ月抹消 along with
''' two 項目名マスタ rows, does nothing on a second load, and leaves priorities unchanged when the insert
''' fails.
''' </summary>
Public Class ログイン画面Tests

    ''' <summary>
    ''' A 在外移転 row (code 24, priority 5) lets the form find the reason already registered and ask
    ''' nothing, so the message list stays empty.
    ''' </summary>
    Private Const 在外移転登録済 As String = "INSERT INTO 異動事由マスタ VALUES ('10', '24', '0', '0', '在外移転', 5)"

    <Fact>
    Public Sub 最新登録日を和暦の全角で表示する()

        ' MAX picks 2026-12-01, which is shown as 令和８年１２月１日.
        DB準備("INSERT INTO 選挙人台帳 VALUES ('2007-06-02'), ('2026-12-01')", 在外移転登録済)

        Using msg As New メッセージ応答, frm As frmログイン = ログイン画面表示()
            Assert.Equal("令和８年１２月１日", frm.lbl名簿最新登録日.Text)
            Assert.Empty(msg.メッセージ)
        End Using

        '台帳が空なら空欄でエラーにしない
        DB準備(在外移転登録済)
        Using msg As New メッセージ応答, frm As frmログイン = ログイン画面表示()
            Assert.Equal("", frm.lbl名簿最新登録日.Text)
            Assert.Empty(msg.メッセージ)
        End Using

    End Sub

    <Fact>
    Public Sub DBエラーはメッセージに内容を付けて表示する()

        DB準備("INSERT INTO ユーザーマスタ VALUES ('u4', 'p4', '1')", 在外移転登録済)
        ' With the ledger table renamed, the latest-date query fails while the form loads.
        DB実行("ALTER TABLE 選挙人台帳 RENAME TO 選挙人台帳_退避")

        Try
            Using msg As New メッセージ応答, frm As frmログイン = ログイン画面表示()
                Assert.True(frm.Visible)
                Assert.StartsWith("最新名簿登録日の取得でエラーが発生しました。" & vbCrLf, msg.メッセージ.Single())
                ' The 22-character prefix plus CRLF makes 24 characters, so Substring(24) is the
                ' database's error text.
                Assert.Contains("選挙人台帳", msg.メッセージ.Single().Substring(24))
            End Using
        Finally
            DB実行("ALTER TABLE 選挙人台帳_退避 RENAME TO 選挙人台帳")
        End Try

        ' Loading now succeeds; only the login query fails.
        DB実行("ALTER TABLE ユーザーマスタ RENAME TO ユーザーマスタ_退避")

        Try
            Using msg As New メッセージ応答, frm As frmログイン = ログイン画面表示()
                ログイン(frm, "u4", "p4")
                Assert.True(frm.Visible)
                Assert.StartsWith("ユーザー情報の取得でエラーが発生しました。" & vbCrLf, msg.メッセージ.Single())
            End Using
        Finally
            DB実行("ALTER TABLE ユーザーマスタ_退避 RENAME TO ユーザーマスタ")
        End Try

    End Sub

    <Fact>
    Public Sub 登録済みのユーザーでログインするとOKで閉じる()

        DB準備("INSERT INTO ユーザーマスタ VALUES ('u4', 'p4', '1')", 在外移転登録済)

        Using msg As New メッセージ応答, frm As frmログイン = ログイン画面表示()

            ログイン(frm, "u4", "px")
            ' A wrong password returns zero rows, so the form warns and stays open.
            Assert.Equal({"入力されたユーザーID、パスワードのユーザーは登録されていません。"}, msg.メッセージ)
            Assert.True(frm.Visible)

            ログイン(frm, "u4", "p4")
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.False(frm.Visible)
            Assert.Equal("u4", frm.ユーザー.ユーザーID)
            Assert.Equal("p4", frm.ユーザー.パスワード)
            Assert.Equal("1", frm.ユーザー.ユーザー区分)

        End Using

    End Sub

    <Fact>
    Public Sub 未入力は警告する()

        DB準備(在外移転登録済)

        Using msg As New メッセージ応答, frm As frmログイン = ログイン画面表示()
            ログイン(frm, " ", "p4")
            ログイン(frm, "u4", "")
            Assert.Equal({"ユーザーIDを入力してください。", "パスワードを入力してください。"}, msg.メッセージ)
            Assert.True(frm.Visible)
        End Using

    End Sub

    <Fact>
    Public Sub 在外移転を四ヶ月抹消の前に登録する()

        DB準備("INSERT INTO 異動事由マスタ VALUES ('10', '01', '0', '0', '転入', 1), ('10', '23', '0', '0', '四ヶ月抹消', 5), ('10', '30', '0', '0', 'その他', 6)")

        Using msg As New メッセージ応答(DialogResult.Yes), frm As frmログイン = ログイン画面表示()
            Assert.Single(msg.メッセージ)
        End Using

        Assert.Equal("転入,在外移転,四ヶ月抹消,その他", DB実行("SELECT string_agg(翻訳１, ',' ORDER BY 表示優先順位) FROM 異動事由マスタ"))
        ' Rows at 5 and above move up by one (5 to 6, 6 to 7), and 在外移転 takes 5.
        Assert.Equal("1,5,6,7", DB実行("SELECT string_agg(表示優先順位::text, ',' ORDER BY 表示優先順位) FROM 異動事由マスタ"))
        Assert.Equal("Z2:324:0:0:異動事由：在外移転:jiyu:s2,Z3:324:0:0:異動事由：在外移転:jiyu:s2",
                     DB実行("SELECT string_agg(concat_ws(':', 管理区分, キー１, キー２, キー３, 翻訳１, 翻訳２, 翻訳３), ',' ORDER BY 管理区分) FROM 項目名マスタ"))

        '２回目は何も聞かず、何も変えない
        Using msg As New メッセージ応答(DialogResult.Yes), frm As frmログイン = ログイン画面表示()
            Assert.Empty(msg.メッセージ)
        End Using
        ' The second run added no rows: there are still four reasons and two item-name rows.
        Assert.Equal(4L, DB実行("SELECT count(*) FROM 異動事由マスタ"))
        Assert.Equal(2L, DB実行("SELECT count(*) FROM 項目名マスタ"))

    End Sub

    <Fact>
    Public Sub いいえ_四ヶ月抹消なしでは登録しない()

        DB準備("INSERT INTO 異動事由マスタ VALUES ('10', '01', '0', '0', '転入', 1)")

        Using msg As New メッセージ応答(DialogResult.No), frm As frmログイン = ログイン画面表示()
            Assert.Single(msg.メッセージ)
        End Using

        Using msg As New メッセージ応答(DialogResult.Yes), frm As frmログイン = ログイン画面表示()
            ' A Yes answer is still refused without a 四ヶ月抹消 row; Last takes the final message
            ' shown.
            Assert.Equal("異動事由マスタに「４か月抹消」が未登録のため、「在外移転」を登録できません。", msg.メッセージ.Last())
        End Using

        Assert.Equal(1L, DB実行("SELECT count(*) FROM 異動事由マスタ"))
        Assert.Equal(0L, DB実行("SELECT count(*) FROM 項目名マスタ"))

    End Sub

    <Fact>
    Public Sub 登録の失敗は表示優先順位の更新も戻す()

        DB準備("INSERT INTO 異動事由マスタ VALUES ('10', '23', '0', '0', '四ヶ月抹消', 5)")
        ' The CHECK rejects only the 在外移転 insert, so the failure comes after the priority shift.
        DB実行("ALTER TABLE 異動事由マスタ ADD CONSTRAINT テスト用 CHECK (翻訳１ <> '在外移転')")

        Try
            Using msg As New メッセージ応答(DialogResult.Yes), frm As frmログイン = ログイン画面表示()
                Assert.StartsWith("異動事由マスタへの「在外移転」の登録でエラーが発生しました。" & vbCrLf, msg.メッセージ.Last())
            End Using
        Finally
            DB実行("ALTER TABLE 異動事由マスタ DROP CONSTRAINT テスト用")
        End Try

        ' A priority still at 5 shows that the shift was undone along with the failed insert.
        Assert.Equal(5, DB実行("SELECT 表示優先順位 FROM 異動事由マスタ"))
        Assert.Equal(0L, DB実行("SELECT count(*) FROM 項目名マスタ"))

    End Sub

    Private Sub ログイン(ByVal frm As frmログイン, ByVal strユーザーID As String, ByVal strパスワード As String)

        frm.txtユーザーID.Text = strユーザーID
        frm.txtパスワード.Text = strパスワード
        ' PerformClick runs the login handler, and 待機 lets any message boxes it opens be answered.
        frm.cmdログイン.PerformClick()
        待機()

    End Sub

End Class
