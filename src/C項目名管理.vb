'==========================================================================================
'   項目名管理クラス（項目名マスタ）
'   異動事由マスタ（C異動事由マスタ）も同じ列で検索するので、このクラスを継承する
'==========================================================================================
Public Class C項目名管理
    Inherits CDBアクセス

    ''' <summary>
    ''' One row of 項目名マスタ; 項目名配列データ登録 inserts these seven fields in this order.
    ''' </summary>
    Public Structure st項目名
        Public 管理区分 As String
        Public キー１ As String
        Public キー２ As String
        Public キー３ As String
        Public 翻訳１ As String
        Public 翻訳２ As String
        Public 翻訳３ As String
    End Structure

    '==========================================================================================
    '   【変数】
    '------------------------------------------------------------------------------------------
    Protected テーブル名 As String = "項目名マスタ"
    ''' <summary>
    ''' Replaced by each search and read by subclasses, such as C異動事由マスタ.Item.
    ''' </summary>
    Protected 検索結果 As New DataTable

    '------------------------------------------------------------------------------
    '機能：キーによる検索
    '引数：管理区分、キー１、キー２、キー３、翻訳１（""の項目は条件にしない）
    '戻値：True:成功、False:失敗
    '備考：件数は項目名件数で参照する
    '------------------------------------------------------------------------------
    Public Function 項目名Key検索(ByVal str管理区分 As String, ByVal strキー１ As String, ByVal strキー２ As String,
                                  ByVal strキー３ As String, ByVal str翻訳１ As String) As Boolean

        検索結果 = New DataTable

        ' Each $n = '' test makes an empty argument match every row. For example, "10" with four
        ' empty strings returns all rows whose 管理区分 is 10, sorted by the three keys. A new table
        ' per call keeps Load from adding to earlier results.
        Return 検索実行("SELECT * FROM " & テーブル名 &
                        " WHERE ($1 = '' OR 管理区分 = $1) AND ($2 = '' OR キー１ = $2) AND ($3 = '' OR キー２ = $3)" &
                        " AND ($4 = '' OR キー３ = $4) AND ($5 = '' OR 翻訳１ = $5) ORDER BY 管理区分, キー１, キー２, キー３",
                        検索結果, str管理区分, strキー１, strキー２, strキー３, str翻訳１)

    End Function

    Public ReadOnly Property 項目名件数() As Integer
        Get
            Return 検索結果.Rows.Count
        End Get
    End Property

    '------------------------------------------------------------------------------
    '機能：配列の全データを項目名マスタに登録
    '引数：登録するデータの配列
    '戻値：True:成功、False:失敗
    '備考：
    '------------------------------------------------------------------------------
    Public Function 項目名配列データ登録(ByVal arrData() As st項目名) As Boolean

        ' Stops at the first failed insert and returns False, and rows already inserted stay
        ' unless the caller used BeginTrans and rolls back. The target is always 項目名マスタ, whatever
        ' テーブル名 holds, and an empty array returns True.
        For Each d As st項目名 In arrData

            If 更新実行("INSERT INTO 項目名マスタ (管理区分, キー１, キー２, キー３, 翻訳１, 翻訳２, 翻訳３) VALUES ($1, $2, $3, $4, $5, $6, $7)",
                        d.管理区分, d.キー１, d.キー２, d.キー３, d.翻訳１, d.翻訳２, d.翻訳３) = False Then Return False

        Next

        Return True

    End Function

End Class
