'==========================================================================================
'   テストの共通処理：DBの準備、ログイン画面の表示、メッセージボックスへの応答
'==========================================================================================
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' All tests share one database that DB準備 empties, which is why test parallelization is turned off.
''' </summary>
Friend Module テスト共通

    '各テストの前に全テーブルを空にしてから、与えたSQLを実行する
    Friend Sub DB準備(ByVal ParamArray sql() As String)

        DB実行("DELETE FROM 選挙人台帳; DELETE FROM ユーザーマスタ; DELETE FROM 異動事由マスタ; DELETE FROM 項目名マスタ")
        For Each s As String In sql
            DB実行(s)
        Next

    End Sub

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when a statement returns no rows;
    ''' count(*) comes back as a Long, hence 4L in the tests.
    ''' </summary>
    Friend Function DB実行(ByVal sql As String) As Object

        Using con As New Npgsql.NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("EturanKanri").ConnectionString)
            con.Open()
            Using cmd As New Npgsql.NpgsqlCommand(sql, con)
                Return cmd.ExecuteScalar()
            End Using
        End Using

    End Function

    'ログイン画面を表示し、Load と Shown の処理が終わるまで待つ
    Friend Function ログイン画面表示() As frmログイン

        Dim frm As New frmログイン
        ' Show, not ShowDialog, keeps control with the test while the form stays open.
        frm.Show()
        待機()
        Return frm

    End Function

    Friend Sub 待機()

        ' About 20 × 10 ms of message pumping lets Load, Shown, click handlers and the メッセージ応答
        ' timer run.
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next

    End Sub

End Module

'表示されたメッセージボックスの本文を記録し、指定の回答で閉じる
Friend Class メッセージ応答
    Implements IDisposable

    Public ReadOnly メッセージ As New List(Of String)
    Private ReadOnly m回答 As DialogResult
    ''' <summary>
    ''' A WinForms timer ticks on the UI thread only while messages are pumped, as inside a modal
    ''' MessageBox or during 待機.
    ''' </summary>
    Private WithEvents mTimer As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal 回答 As DialogResult = DialogResult.OK)

        m回答 = 回答
        mTimer.Start()

    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick

        ' ToList copies the forms first, since answering a box closes it and changes OpenForms;
        ' the None check records each box only once.
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If frm.GetType.Name = "MessageBoxForm" AndAlso frm.DialogResult = DialogResult.None Then
                メッセージ.Add(CStr(frm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)))
                frm.DialogResult = m回答
            End If
        Next

    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose

        mTimer.Dispose()

    End Sub

End Class
