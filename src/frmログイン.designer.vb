<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmログイン
#Region "Windows フォーム デザイナで必要です。"
    Inherits EturanKanri.frmベース

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Private Sub InitializeComponent()
        Me.txtパスワード = New System.Windows.Forms.TextBox()
        Me.lblパスワード = New System.Windows.Forms.Label()
        Me.lbl名簿最新登録日 = New System.Windows.Forms.Label()
        Me.lbl最新登録日 = New System.Windows.Forms.Label()
        Me.lblユーザーID = New System.Windows.Forms.Label()
        Me.txtユーザーID = New System.Windows.Forms.TextBox()
        Me.cmdキャンセル = New System.Windows.Forms.Button()
        Me.cmdログイン = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtパスワード
        '
        Me.txtパスワード.BackColor = System.Drawing.Color.White
        Me.txtパスワード.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtパスワード.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txtパスワード.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtパスワード.Location = New System.Drawing.Point(133, 136)
        Me.txtパスワード.MaxLength = 30
        Me.txtパスワード.Name = "txtパスワード"
        Me.txtパスワード.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtパスワード.Size = New System.Drawing.Size(95, 23)
        Me.txtパスワード.TabIndex = 1
        Me.txtパスワード.Text = "p4"
        Me.txtパスワード.WordWrap = False
        '
        'lblパスワード
        '
        Me.lblパスワード.AutoSize = True
        Me.lblパスワード.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblパスワード.Location = New System.Drawing.Point(44, 139)
        Me.lblパスワード.Name = "lblパスワード"
        Me.lblパスワード.Size = New System.Drawing.Size(79, 16)
        Me.lblパスワード.TabIndex = 32
        Me.lblパスワード.Text = "パスワード"
        '
        'lbl名簿最新登録日
        '
        Me.lbl名簿最新登録日.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl名簿最新登録日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl名簿最新登録日.Location = New System.Drawing.Point(133, 33)
        Me.lbl名簿最新登録日.Name = "lbl名簿最新登録日"
        Me.lbl名簿最新登録日.Size = New System.Drawing.Size(140, 24)
        Me.lbl名簿最新登録日.TabIndex = 31
        Me.lbl名簿最新登録日.Text = "平成１９年６月２日"
        Me.lbl名簿最新登録日.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl最新登録日
        '
        Me.lbl最新登録日.AutoSize = True
        Me.lbl最新登録日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl最新登録日.Location = New System.Drawing.Point(35, 37)
        Me.lbl最新登録日.Name = "lbl最新登録日"
        Me.lbl最新登録日.Size = New System.Drawing.Size(88, 16)
        Me.lbl最新登録日.TabIndex = 30
        Me.lbl最新登録日.Text = "最新登録日"
        '
        'lblユーザーID
        '
        Me.lblユーザーID.AutoSize = True
        Me.lblユーザーID.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblユーザーID.Location = New System.Drawing.Point(40, 101)
        Me.lblユーザーID.Name = "lblユーザーID"
        Me.lblユーザーID.Size = New System.Drawing.Size(83, 16)
        Me.lblユーザーID.TabIndex = 29
        Me.lblユーザーID.Text = "ユーザーID"
        '
        'txtユーザーID
        '
        Me.txtユーザーID.BackColor = System.Drawing.Color.White
        Me.txtユーザーID.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtユーザーID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txtユーザーID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtユーザーID.Location = New System.Drawing.Point(133, 98)
        Me.txtユーザーID.MaxLength = 30
        Me.txtユーザーID.Name = "txtユーザーID"
        Me.txtユーザーID.Size = New System.Drawing.Size(95, 23)
        Me.txtユーザーID.TabIndex = 0
        Me.txtユーザーID.Text = "u4"
        Me.txtユーザーID.WordWrap = False
        '
        'cmdキャンセル
        '
        Me.cmdキャンセル.BackColor = System.Drawing.Color.White
        Me.cmdキャンセル.BackgroundImage = My.Resources.Resources.管理ボタン背景_青033_
        Me.cmdキャンセル.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdキャンセル.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdキャンセル.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdキャンセル.Location = New System.Drawing.Point(205, 202)
        Me.cmdキャンセル.Name = "cmdキャンセル"
        Me.cmdキャンセル.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdキャンセル.Size = New System.Drawing.Size(97, 33)
        Me.cmdキャンセル.TabIndex = 3
        Me.cmdキャンセル.Text = "キャンセル"
        Me.cmdキャンセル.UseVisualStyleBackColor = False
        '
        'cmdログイン
        '
        Me.cmdログイン.BackColor = System.Drawing.Color.White
        Me.cmdログイン.BackgroundImage = My.Resources.Resources.管理ボタン背景_青033_
        Me.cmdログイン.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdログイン.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdログイン.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdログイン.Location = New System.Drawing.Point(21, 202)
        Me.cmdログイン.Name = "cmdログイン"
        Me.cmdログイン.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdログイン.Size = New System.Drawing.Size(97, 33)
        Me.cmdログイン.TabIndex = 2
        Me.cmdログイン.Text = "ログイン"
        Me.cmdログイン.UseVisualStyleBackColor = False
        '
        'frmログイン
        '
        Me.AcceptButton = Me.cmdログイン
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(325, 252)
        Me.Controls.Add(Me.txtパスワード)
        Me.Controls.Add(Me.lblパスワード)
        Me.Controls.Add(Me.lbl名簿最新登録日)
        Me.Controls.Add(Me.lbl最新登録日)
        Me.Controls.Add(Me.lblユーザーID)
        Me.Controls.Add(Me.txtユーザーID)
        Me.Controls.Add(Me.cmdキャンセル)
        Me.Controls.Add(Me.cmdログイン)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.MaximizeBox = False
        Me.Name = "frmログイン"
        Me.Text = "ログイン"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdログイン As System.Windows.Forms.Button
    Friend WithEvents cmdキャンセル As System.Windows.Forms.Button
    Friend WithEvents txtユーザーID As System.Windows.Forms.TextBox
    Friend WithEvents lblユーザーID As System.Windows.Forms.Label
    Friend WithEvents lbl最新登録日 As System.Windows.Forms.Label
    Friend WithEvents lbl名簿最新登録日 As System.Windows.Forms.Label
    Friend WithEvents lblパスワード As System.Windows.Forms.Label
    Friend WithEvents txtパスワード As System.Windows.Forms.TextBox

#End Region


End Class
