''' <summary>
''' Covers the two dialogs that the main screen opens from function keys. One test exports the maker
''' list to CSV and checks the folder saved in the settings; the other picks a code from the list.
''' Actions queued in mqueAnswer run on the opened dialog before it closes.
''' </summary>
Public Class OutputTests
    Inherits ScreenTest

    'F9：一覧を見出し付きの CSV に出力し、そのフォルダを F1 で初期設定に残す
    <Fact>
    Public Sub F9_WritesCsv_F1KeepsFolder()
        subStart()
        subMaker(9001, "出力メーカ")
        Dim strFile As String = Path.Combine(Application.StartupPath, "CSV", "メーカマスタ.csv")
        File.Delete(strFile)
        ' Clicks the 出力 button in the list's condition panel, then closes the list with OK.
        mqueAnswer.Enqueue(Sub(f)
                               f.Controls.OfType(Of FlowLayoutPanel)().First().Controls.OfType(Of Button)().First(Function(b) b.Text = "出力").PerformClick()
                               f.DialogResult = DialogResult.OK
                           End Sub)
        subKey(9)
        Dim strLine() As String = File.ReadAllLines(strFile, System.Text.Encoding.GetEncoding("Shift_JIS"))
        ' The headings come from the names the screen passes in, not from the defaults in
        ' mFrmMAKER_OUT.
        Assert.Equal("""会社"",""メーカコード"",""メーカ名"",""メーカ名カナ"",""親メーカコード""", strLine(0))
        Assert.Contains("""1"",""9001"",""出力メーカ"","""",""0""", strLine)
        ' One heading row plus one line per company-1 maker.
        Assert.Equal(fncSQL("SELECT count(*) FROM maker WHERE kaisya = 1") + 1, strLine.Length)
        subKey(1)
        ' The relative folder "CSV" is what gets saved, not the full path.
        Assert.Contains("<XmlCSV_WRITE_PATHLast>CSV</XmlCSV_WRITE_PATHLast>", File.ReadAllText(mstrIni))
    End Sub

    '検索 = 1：F11 はメーカ一覧を選択用に開く
    <Fact>
    Public Sub F11_WithSearch1_PicksFromMakerList()
        subStart()
        subMaker(9002, "二")
        gintIni検索 = 1
        ' The answer picks code 9002, so the screen loads it in 変更 mode.
        mqueAnswer.Enqueue(fncPick(9002))
        subKey(11)
        Assert.Equal({"メーカ一覧"}, mlstDialog)
        Assert.Equal({"9002", "変更"}, {txt("txtメーカ").Text, frm.lbl処理区分.Text})
    End Sub

End Class
