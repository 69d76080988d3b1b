''' <summary>
''' 設定：この画面の初期設定（開始モード、実行チェック、検索）。OK で g…Ini と初期設定にセットする。
''' </summary>
Public Class FrmH1209MT_設定
    Inherits Form

    ''' <summary>
    ''' Item order fixes the meaning of the index that is saved: 0 = フリー, 1 = 新規, 2 = 変更, and the
    ''' selected index is stored as gintIniメンテMode.
    ''' </summary>
    Private cboメンテMode As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(160, 16), .Width = 120}
    Private chk実行チェック As New CheckBox With {.Text = "実行前に確認する", .Location = New Point(160, 50), .AutoSize = True}
    Private chk検索 As New CheckBox With {.Text = "メーカ一覧で検索する", .Location = New Point(160, 80), .AutoSize = True}
    Private WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(120, 120), .DialogResult = DialogResult.OK}
    Private btnCancel As New Button With {.Text = "キャンセル", .Location = New Point(210, 120), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "設定"
        ClientSize = New Size(330, 160)
        StartPosition = FormStartPosition.CenterParent
        cboメンテMode.Items.AddRange({gstrフリー処理, gstr新規処理, gstr変更処理})
        ' Clamps a stored value that is out of range, so 5 selects index 2 (変更) and -1 selects
        ' index 0 (フリー).
        cboメンテMode.SelectedIndex = Math.Max(0, Math.Min(gintIniメンテMode, 2))
        chk実行チェック.Checked = gblnIni実行chk
        ' 検索 is kept as a number, and only the value 1 turns the box on.
        chk検索.Checked = (gintIni検索 = 1)
        Controls.AddRange({New Label With {.Text = "開始モード", .Location = New Point(20, 20), .AutoSize = True},
                           cboメンテMode, chk実行チェック, chk検索, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Fills the globals and also Xml初期設定, whose fields are strings, so the values are converted as
    ''' they are stored (a Boolean becomes "True" or "False") and are written out when psb共通終了 saves
    ''' the file; the Cancel button leaves both untouched.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        gintIniメンテMode = cboメンテMode.SelectedIndex
        gblnIni実行chk = chk実行チェック.Checked
        gintIni検索 = If(chk検索.Checked, 1, 0)
        gobjCommDB.Xml初期設定.XmlメンテMode = gintIniメンテMode
        gobjCommDB.Xml初期設定.Xml実行チェック = gblnIni実行chk
        gobjCommDB.Xml初期設定.Xml検索 = gintIni検索
    End Sub

End Class
