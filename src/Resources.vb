'==========================================================================================
'   リソース（埋め込みの画像を返す）
'   ボタン背景の元画像はないため、白一色の仮画像を埋め込んでいる
'==========================================================================================
Namespace My.Resources

    Friend Module Resources

        Friend ReadOnly Property 管理ボタン背景_青033_() As System.Drawing.Bitmap
            Get
                ' Each access builds a new Bitmap from the embedded stream, so every caller gets
                ' its own copy.
                Return New System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("管理ボタン背景_青033_.png"))
            End Get
        End Property

    End Module

End Namespace
