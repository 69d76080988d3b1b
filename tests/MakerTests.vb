Imports System.Reflection

''' <summary>
''' Drives the maker maintenance screen against the maker table. Each test starts the screen, types
''' a code, presses function keys, and checks the mode label, the field contents, the database rows
''' and the dialog titles recorded in mlstDialog. Answers queued in mqueAnswer reply to dialogs in
''' order. Together the tests cover insert, update, delete and cancel, codes that do not fit the
''' mode, the run confirmation, and kana entry.
''' </summary>
Public Class MakerTests
    Inherits ScreenTest

    '未登録のコード → 新規（親CD はそのコード）、F12 で登録
    <Fact>
    Public Sub Register()
        subStart()
        sub入力("txtメーカ", "9001")
        ' An unknown code switches to 新規 and fills 親CD with the same code.
        Assert.Equal({"新規", "9001"}, {frm.lbl処理区分.Text, txt("txtOYACD").Text})
        txt("txt漢字").Text = "新メーカ"
        subKey(12)
        Assert.Equal("新メーカ", fncSQL("SELECT nm FROM maker WHERE kaisya = 1 AND cd = @p0", 9001))
        Assert.Equal("メーカ番号 : 9001 を新規登録しました。", frm.CntFP.mcntFPstrMsg)
    End Sub

    '登録済みのコード → 変更（名称を表示、コードはロック）、F12 で更新
    <Fact>
    Public Sub Change()
        subStart()
        subMaker(9002, "旧メーカ")
        sub入力("txtメーカ", "9002")
        Assert.Equal({"変更", "旧メーカ"}, {frm.lbl処理区分.Text, txt("txt漢字").Text})
        ' The code box is locked while an existing row is being changed.
        Assert.False(txt("txtメーカ").Enabled)
        txt("txt漢字").Text = "新名称"
        subKey(12)
        Assert.Equal("新名称", fncSQL("SELECT nm FROM maker WHERE kaisya = 1 AND cd = @p0", 9002))
        '他で削除されて更新できなければ失敗と出す
        sub入力("txtメーカ", "9002")
        ' The row disappears after the screen read it, so the update affects no rows, and the only
        ' dialog recorded is the one titled with the program id.
        subOtherDelete(9002)
        subKey(12)
        Assert.Equal({"H1209MT"}, mlstDialog)
    End Sub

    <Fact>
    Public Sub Delete()
        subStart()
        subMaker(9003, "消すメーカ")
        sub入力("txtメーカ", "9003")
        ' F8 switches to 削除 before F12 runs it.
        subKey(8)
        Assert.Equal("削除", frm.lbl処理区分.Text)
        subKey(12)
        Assert.Equal(0L, fncSQL("SELECT count(*) FROM maker WHERE cd = @p0", 9003))
        subMaker(9003, "消すメーカ")
        sub入力("txtメーカ", "9003")
        subKey(8)
        subOtherDelete(9003)
        subKey(12)
        Assert.Equal({"H1209MT"}, mlstDialog)
    End Sub

    'F3 中止：画面を消して開始モードへ
    <Fact>
    Public Sub Cancel()
        subStart()
        sub入力("txtメーカ", "9001")
        ' F3 clears the screen and returns to the start mode, here フリー, with the code box editable
        ' again.
        subKey(3)
        Assert.Equal({"フリー", ""}, {frm.lbl処理区分.Text, txt("txtメーカ").Text})
        Assert.True(txt("txtメーカ").Enabled)
    End Sub

    '新規は登録済みを、変更は未登録を断る。空のコードは読まない
    <Fact>
    Public Sub Lookup_RefusesCodeThatDoesNotFitTheMode()
        subStart()
        subMaker(9002, "旧メーカ")
        ' An empty code leaves the mode at フリー without a lookup.
        sub入力("txtメーカ", "")
        Assert.Equal({"フリー"}, {frm.lbl処理区分.Text})
        ' F6 selects 新規, so an existing code is refused and cleared; F7 selects 変更, so an unknown
        ' code is refused the same way, each with one 注意 dialog.
        subKey(6)
        sub入力("txtメーカ", "9002")
        Assert.Equal({"9002 は登録済みです。", ""}, {frm.lblメーカコメント.Text, txt("txtメーカ").Text})
        subKey(7)
        sub入力("txtメーカ", "9009")
        Assert.Equal({"9009 は未登録です。", ""}, {frm.lblメーカコメント.Text, txt("txtメーカ").Text})
        Assert.Equal({"注意", "注意"}, mlstDialog)
    End Sub

    '実行チェックが on のときだけ確認し、いいえなら書かない。書く直前に読み直す
    <Fact>
    Public Sub Execute_ConfirmsOnlyWithRunCheck_ReadsAgain()
        subStart()
        gblnIni実行chk = True
        ' The queued No answers the 確認 dialog, so nothing is written.
        mqueAnswer.Enqueue(fncAnswer(DialogResult.No))
        sub入力("txtメーカ", "9001")
        subKey(12)
        Assert.Equal({"確認"}, mlstDialog)
        Assert.Equal(0L, fncSQL("SELECT count(*) FROM maker WHERE cd >= 9000"))
        gblnIni実行chk = False
        subKey(12)
        Assert.Equal(1L, fncSQL("SELECT count(*) FROM maker WHERE cd >= 9000"))
        sub入力("txtメーカ", "9001")
        ' Deleting the row after the code was read makes the re-read before writing fail. This
        ' adds one 警告 and one H1209MT dialog to the earlier 確認, and no second 確認 appears because
        ' the check is now off.
        fncSQL("DELETE FROM maker WHERE cd >= 9000")
        subKey(12)
        Assert.Equal({"確認", "警告", "H1209MT"}, mlstDialog)
    End Sub

    '漢字名に打った仮名が読みとして仮名へ。仮名は抜けると半角 20 バイトまで
    <Fact>
    Public Sub Kana()
        subStart()
        sub入力("txtメーカ", "9001")
        ' OnKeyPress is protected, so it is invoked through reflection to type か into the name
        ' box; the reading reaches 仮名 as half-width ｶ.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(txt("txt漢字"), {New KeyPressEventArgs("か"c)})
        Assert.Equal("ｶ", txt("txt仮名").Text)
        sub入力("txt仮名", New String("ア"c, 22))
        ' Twenty-two full-width ア are cut to twenty half-width ｱ, because each half-width kana is
        ' one Shift_JIS byte.
        Assert.Equal(New String("ｱ"c, 20), txt("txt仮名").Text)
    End Sub

End Class
