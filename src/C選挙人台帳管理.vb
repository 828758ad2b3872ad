'==========================================================================================
'   選挙人台帳管理クラス
'==========================================================================================
Public Class C選挙人台帳管理
    Inherits CDBアクセス

    '==========================================================================================
    '   【変数】
    '------------------------------------------------------------------------------------------
    Public 最新名簿登録日_和暦 As String = ""

    '------------------------------------------------------------------------------
    '機能：登録済みの最新登録日の取得
    '引数：なし
    '戻値：True:成功、False:失敗
    '備考：最新名簿登録日_和暦に和暦（全角）で設定する。台帳が空なら""
    '------------------------------------------------------------------------------
    Public Function 登録済最新登録日取得() As Boolean

        Dim dt As New DataTable
        Dim ci As New System.Globalization.CultureInfo("ja-JP")

        ' MAX over an empty table still returns one row holding NULL, so Rows(0) always exists.
        If 検索実行("SELECT MAX(登録日) AS 登録日 FROM 選挙人台帳", dt) = False Then Return False

        最新名簿登録日_和暦 = ""

        If Not IsDBNull(dt.Rows(0)("登録日")) Then

            ' The Japanese calendar makes gg the era name and y the era year. For example,
            ' 2026-12-01 gives 令和8年12月1日, and StrConv then widens it to 令和８年１２月１日.
            ci.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar
            最新名簿登録日_和暦 = StrConv(CDate(dt.Rows(0)("登録日")).ToString("ggy年M月d日", ci), VbStrConv.Wide)

        End If

        Return True

    End Function

End Class
