''' <summary>
''' Tests the screen's lookups: F11 fills the maker field from the maker list, and Shift+F1 changes
''' the staff member through the list and password dialogs. Each answer is queued before the key is
''' pressed, because the dialog opens modally inside subKey and the timer answers it.
''' </summary>
Public Class SearchTests
    Inherits ScreenTest

    'F11：メーカ一覧から選んだコードがコード欄に入って読まれる
    <Fact>
    Public Sub F11_PickedMakerIsLookedUp()
        subStart()
        subMaker(9001, "一")
        subMaker(9002, "二")
        mqueAnswer.Enqueue(fncPick(9002))
        subKey(11)
        Assert.Equal({"9002", "変更", "二"}, {txt("txtメーカ").Text, frm.lbl処理区分.Text, txt("txt漢字").Text})
    End Sub

    'Shift+F1：パスワード 0 は聞かない、違うパスワードは断る、正しければヘッダーとレベル別の配置が変わる
    <Fact>
    Public Sub StaffChange_PasswordRules()
        subStart()
        mqueAnswer.Enqueue(fncPick(1))
        subKey(1, True)
        Assert.Equal({"検索"}, mlstDialog)
        mqueAnswer.Enqueue(fncPick(2))
        mqueAnswer.Enqueue(fncPassWord("999"))
        mqueAnswer.Enqueue(fncAnswer(DialogResult.OK))
        mqueAnswer.Enqueue(fncAnswer(DialogResult.Cancel))
        subKey(1, True)
        ' Trace: the list returns 2, "999" is refused with a message titled H1209MT, the list
        ' reopens and Cancel keeps staff 1 at level 1.
        Assert.Equal({"検索", "検索", "パスワード", "H1209MT", "検索"}, mlstDialog)
        Assert.Equal({1L, 1L}, {glngIni担当者, gintIni担当Level})
        mqueAnswer.Enqueue(fncPick(2))
        mqueAnswer.Enqueue(fncPassWord("1234"))
        subKey(1, True)
        ' Header slots 8 and 9 hold the staff code and name.
        Assert.Equal({"2", "山田"}, {frm.CntHP.mcntHP_NAME(8), frm.CntHP.mcntHP_NAME(9)})
        Assert.Equal({True, False}, {frm.lbl漢字.Visible, frm.lbl親CD.Visible})
    End Sub

    Private Function fncPassWord(ByVal strPassWord As String) As Action(Of Form)
        Return Sub(f)
                   ' The first TextBox on the password dialog receives the password.
                   f.Controls.OfType(Of TextBox)().First().Text = strPassWord
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

End Class
