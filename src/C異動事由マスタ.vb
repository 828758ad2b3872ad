'==========================================================================================
'   異動事由マスタクラス
'   検索は項目名マスタと同じ（C項目名管理）。管理区分は"10"
'==========================================================================================
Public Class C異動事由マスタ
    Inherits C項目名管理

    Public Structure st異動事由
        Public サブアイテム１ As String  '表示優先順位
    End Structure

    Private Const 管理区分_異動事由 As String = "10"

    ''' <summary>
    ''' Points the inherited 項目名Key検索 at 異動事由マスタ, so Item reads rows from that table.
    ''' </summary>
    Public Sub New()

        テーブル名 = "異動事由マスタ"

    End Sub

    '検索結果のi件目
    Default Public ReadOnly Property Item(ByVal i As Integer) As st異動事由
        Get
            ' Reads row i of the last 項目名Key検索 result; a NULL priority becomes an empty string.
            Return New st異動事由 With {.サブアイテム１ = 検索結果.Rows(i)("表示優先順位").ToString}
        End Get
    End Property

    '------------------------------------------------------------------------------
    '機能：表示優先順位の更新
    '引数：表示優先順位
    '戻値：True:成功、False:失敗
    '備考：指定の表示優先順位以降の異動事由を１つ後ろにずらす
    '------------------------------------------------------------------------------
    Public Function 表示優先順位更新(ByVal str表示優先順位 As String) As Boolean

        ' With priorities 1, 5, 6 and the argument "5", the rows become 1, 6, 7, which leaves 5
        ' free. CInt runs before 更新実行, so non-numeric text throws instead of returning False.
        Return 更新実行("UPDATE 異動事由マスタ SET 表示優先順位 = 表示優先順位 + 1 WHERE 管理区分 = $1 AND 表示優先順位 >= $2",
                        管理区分_異動事由, CInt(str表示優先順位))

    End Function

    '------------------------------------------------------------------------------
    '機能：異動事由の登録
    '引数：異動事由区分、異動事由（""なら ChangeCodeKind01 の名前）、表示優先順位
    '戻値：True:成功、False:失敗
    '備考：
    '------------------------------------------------------------------------------
    Public Function 異動事由登録(ByVal str異動事由区分 As String, ByVal str異動事由 As String, ByVal str表示優先順位 As String) As Boolean

        ' An empty name takes the enum member's name: "24" becomes 24 and then 在外移転. A code with
        ' no matching member yields the number as text.
        If str異動事由 = "" Then str異動事由 = CType(CInt(str異動事由区分), mdlメイン.ChangeCodeKind01).ToString

        Return 更新実行("INSERT INTO 異動事由マスタ (管理区分, キー１, キー２, キー３, 翻訳１, 表示優先順位) VALUES ($1, $2, '0', '0', $3, $4)",
                        管理区分_異動事由, str異動事由区分, str異動事由, CInt(str表示優先順位))

    End Function

End Class
