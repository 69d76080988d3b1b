<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mFrmH1209MT
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblメーカ = New System.Windows.Forms.Label()
        Me.lbl漢字 = New System.Windows.Forms.Label()
        Me.lbl仮名 = New System.Windows.Forms.Label()
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel()
        Me.lblMemo1 = New System.Windows.Forms.Label()
        Me.CntHP = New cntHaedPanel.cntHeadPanel()
        Me.lbl処理区分 = New System.Windows.Forms.Label()
        Me.txt仮名 = New NnsTextBox.NnsTextBox()
        Me.txt漢字 = New NnsTextBox.NnsTextBox()
        Me.txtメーカ = New NnsTextBox.NnsTextBox()
        Me.lblメーカコメント = New System.Windows.Forms.Label()
        Me.lbl親CD = New System.Windows.Forms.Label()
        Me.txtOYACD = New NnsTextBox.NnsTextBox()
        Me.SuspendLayout()
        '
        'lblメーカ
        '
        Me.lblメーカ.BackColor = System.Drawing.Color.Transparent
        Me.lblメーカ.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblメーカ.Location = New System.Drawing.Point(12, 111)
        Me.lblメーカ.Name = "lblメーカ"
        Me.lblメーカ.Size = New System.Drawing.Size(152, 22)
        Me.lblメーカ.TabIndex = 0
        Me.lblメーカ.Text = "メーカコード:"
        Me.lblメーカ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl漢字
        '
        Me.lbl漢字.BackColor = System.Drawing.Color.Transparent
        Me.lbl漢字.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl漢字.Location = New System.Drawing.Point(12, 156)
        Me.lbl漢字.Name = "lbl漢字"
        Me.lbl漢字.Size = New System.Drawing.Size(152, 22)
        Me.lbl漢字.TabIndex = 0
        Me.lbl漢字.Text = "メーカ名（漢字）:"
        Me.lbl漢字.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl仮名
        '
        Me.lbl仮名.BackColor = System.Drawing.Color.Transparent
        Me.lbl仮名.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl仮名.Location = New System.Drawing.Point(12, 184)
        Me.lbl仮名.Name = "lbl仮名"
        Me.lbl仮名.Size = New System.Drawing.Size(152, 22)
        Me.lbl仮名.TabIndex = 0
        Me.lbl仮名.Text = "メーカ名（仮名）:"
        Me.lbl仮名.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 616)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1012, 100)
        Me.CntFP.TabIndex = 4
        Me.CntFP.TabStop = False
        '
        'lblMemo1
        '
        Me.lblMemo1.BackColor = System.Drawing.Color.Transparent
        Me.lblMemo1.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMemo1.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo1.Location = New System.Drawing.Point(8, 592)
        Me.lblMemo1.Name = "lblMemo1"
        Me.lblMemo1.Size = New System.Drawing.Size(996, 24)
        Me.lblMemo1.TabIndex = 0
        Me.lblMemo1.Text = "店舗コードを入力してください　１－９９９"
        Me.lblMemo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, -4)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1012, 96)
        Me.CntHP.TabIndex = 8
        Me.CntHP.TabStop = False
        '
        'lbl処理区分
        '
        Me.lbl処理区分.BackColor = System.Drawing.Color.LightGreen
        Me.lbl処理区分.Font = New System.Drawing.Font("ＭＳ ゴシック", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl処理区分.Location = New System.Drawing.Point(4, 60)
        Me.lbl処理区分.Name = "lbl処理区分"
        Me.lbl処理区分.Size = New System.Drawing.Size(256, 32)
        Me.lbl処理区分.TabIndex = 0
        '
        'txt仮名
        '
        Me.txt仮名.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt仮名.ImeMode = System.Windows.Forms.ImeMode.Katakana
        Me.txt仮名.Location = New System.Drawing.Point(164, 184)
        Me.txt仮名.MaxLength = 20
        Me.txt仮名.Name = "txt仮名"
        Me.txt仮名.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Empty
        Me.txt仮名.NnsDecimal = 0
        Me.txt仮名.NnsDefault = ""
        Me.txt仮名.NnsErrValue = False
        Me.txt仮名.NnsExitCheck = True
        Me.txt仮名.NnsFormat = ""
        Me.txt仮名.NnsMaxByte = 20
        Me.txt仮名.NnsMaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txt仮名.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt仮名.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ZENKAKU
        Me.txt仮名.NnsMsg = ""
        Me.txt仮名.NnsNextFocus = True
        Me.txt仮名.NnsOnlyChar = ""
        Me.txt仮名.NnsSelAll = True
        Me.txt仮名.Nnsﾏｲﾅｽ = False
        Me.txt仮名.Size = New System.Drawing.Size(324, 22)
        Me.txt仮名.TabIndex = 2
        Me.txt仮名.Tag = "4"
        '
        'txt漢字
        '
        Me.txt漢字.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt漢字.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt漢字.Location = New System.Drawing.Point(164, 156)
        Me.txt漢字.MaxLength = 20
        Me.txt漢字.Name = "txt漢字"
        Me.txt漢字.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Empty
        Me.txt漢字.NnsDecimal = 0
        Me.txt漢字.NnsDefault = ""
        Me.txt漢字.NnsErrValue = False
        Me.txt漢字.NnsExitCheck = True
        Me.txt漢字.NnsFormat = ""
        Me.txt漢字.NnsMaxByte = 20
        Me.txt漢字.NnsMaxValue = New Decimal(New Integer() {-559939585, 902409669, 54, 0})
        Me.txt漢字.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt漢字.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ZENKAKU
        Me.txt漢字.NnsMsg = ""
        Me.txt漢字.NnsNextFocus = True
        Me.txt漢字.NnsOnlyChar = ""
        Me.txt漢字.NnsSelAll = True
        Me.txt漢字.Nnsﾏｲﾅｽ = False
        Me.txt漢字.Size = New System.Drawing.Size(324, 22)
        Me.txt漢字.TabIndex = 1
        Me.txt漢字.Tag = "3"
        '
        'txtメーカ
        '
        Me.txtメーカ.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txtメーカ.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtメーカ.HideSelection = False
        Me.txtメーカ.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtメーカ.Location = New System.Drawing.Point(166, 112)
        Me.txtメーカ.MaxLength = 13
        Me.txtメーカ.Name = "txtメーカ"
        Me.txtメーカ.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Empty
        Me.txtメーカ.NnsDecimal = 0
        Me.txtメーカ.NnsDefault = ""
        Me.txtメーカ.NnsErrValue = False
        Me.txtメーカ.NnsExitCheck = True
        Me.txtメーカ.NnsFormat = ""
        Me.txtメーカ.NnsMaxByte = 13
        Me.txtメーカ.NnsMaxValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.txtメーカ.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtメーカ.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMER
        Me.txtメーカ.NnsMsg = "入力は　最大13桁 です。"
        Me.txtメーカ.NnsNextFocus = True
        Me.txtメーカ.NnsOnlyChar = ""
        Me.txtメーカ.NnsSelAll = True
        Me.txtメーカ.Nnsﾏｲﾅｽ = False
        Me.txtメーカ.Size = New System.Drawing.Size(118, 22)
        Me.txtメーカ.TabIndex = 0
        Me.txtメーカ.Tag = "2"
        Me.txtメーカ.Text = "123456789"
        Me.txtメーカ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblメーカコメント
        '
        Me.lblメーカコメント.BackColor = System.Drawing.Color.Transparent
        Me.lblメーカコメント.ForeColor = System.Drawing.Color.Gray
        Me.lblメーカコメント.Location = New System.Drawing.Point(367, 113)
        Me.lblメーカコメント.Name = "lblメーカコメント"
        Me.lblメーカコメント.Size = New System.Drawing.Size(260, 22)
        Me.lblメーカコメント.TabIndex = 0
        Me.lblメーカコメント.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl親CD
        '
        Me.lbl親CD.BackColor = System.Drawing.Color.Transparent
        Me.lbl親CD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl親CD.Location = New System.Drawing.Point(10, 222)
        Me.lbl親CD.Name = "lbl親CD"
        Me.lbl親CD.Size = New System.Drawing.Size(152, 22)
        Me.lbl親CD.TabIndex = 9
        Me.lbl親CD.Text = "メーカコード:"
        Me.lbl親CD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl親CD.Visible = False
        '
        'txtOYACD
        '
        Me.txtOYACD.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txtOYACD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtOYACD.HideSelection = False
        Me.txtOYACD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtOYACD.Location = New System.Drawing.Point(164, 223)
        Me.txtOYACD.MaxLength = 13
        Me.txtOYACD.Name = "txtOYACD"
        Me.txtOYACD.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Empty
        Me.txtOYACD.NnsDecimal = 0
        Me.txtOYACD.NnsDefault = "0"
        Me.txtOYACD.NnsErrValue = False
        Me.txtOYACD.NnsExitCheck = True
        Me.txtOYACD.NnsFormat = ""
        Me.txtOYACD.NnsMaxByte = 13
        Me.txtOYACD.NnsMaxValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.txtOYACD.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtOYACD.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMER
        Me.txtOYACD.NnsMsg = "入力は　最大13桁 です。"
        Me.txtOYACD.NnsNextFocus = True
        Me.txtOYACD.NnsOnlyChar = ""
        Me.txtOYACD.NnsSelAll = True
        Me.txtOYACD.Nnsﾏｲﾅｽ = False
        Me.txtOYACD.Size = New System.Drawing.Size(118, 22)
        Me.txtOYACD.TabIndex = 3
        Me.txtOYACD.Tag = "2"
        Me.txtOYACD.Text = "123456789"
        Me.txtOYACD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOYACD.Visible = False
        '
        'mFrmH1209MT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1013, 713)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl親CD)
        Me.Controls.Add(Me.txtOYACD)
        Me.Controls.Add(Me.lbl処理区分)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.lblメーカコメント)
        Me.Controls.Add(Me.lblMemo1)
        Me.Controls.Add(Me.lbl仮名)
        Me.Controls.Add(Me.txt仮名)
        Me.Controls.Add(Me.lbl漢字)
        Me.Controls.Add(Me.txt漢字)
        Me.Controls.Add(Me.lblメーカ)
        Me.Controls.Add(Me.txtメーカ)
        Me.Controls.Add(Me.CntFP)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mFrmH1209MT"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "H1209MTメーカメンテナンス"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Private WithEvents txtメーカ As NnsTextBox.NnsTextBox
    Friend WithEvents lblメーカ As System.Windows.Forms.Label
    Friend WithEvents lbl漢字 As System.Windows.Forms.Label
    Private WithEvents txt漢字 As NnsTextBox.NnsTextBox
    Friend WithEvents lbl仮名 As System.Windows.Forms.Label
    Private WithEvents txt仮名 As NnsTextBox.NnsTextBox
    Friend WithEvents lblMemo1 As System.Windows.Forms.Label
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lbl処理区分 As System.Windows.Forms.Label
    Friend WithEvents lblメーカコメント As System.Windows.Forms.Label
    Friend WithEvents lbl親CD As System.Windows.Forms.Label
    Private WithEvents txtOYACD As NnsTextBox.NnsTextBox

End Class
