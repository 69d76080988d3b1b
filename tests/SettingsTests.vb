''' <summary>
''' Tests the Shift+F5 settings dialog: Cancel leaves the mode and check globals unchanged, and OK
''' sets them at once and changes what F3 shows. A second subStart after F1 checks that the values
''' were saved to the settings file.
''' </summary>
Public Class SettingsTests
    Inherits ScreenTest

    'Shift+F5：キャンセルは何も変えない。OK はすぐ効き、F1 で初期設定に残って次の起動で使われる
    <Fact>
    Public Sub Settings_TakeEffect_KeptAfterF1()
        subStart()
        mqueAnswer.Enqueue(Sub(f) subSet(f, DialogResult.Cancel))
        subKey(5, True)
        Assert.Equal({0, False}, {gintIniメンテMode, gblnIni実行chk})
        mqueAnswer.Enqueue(Sub(f) subSet(f, DialogResult.OK))
        subKey(5, True)
        Assert.Equal({"設定", "設定"}, mlstDialog)
        subKey(3)
        Assert.Equal("新規", frm.lbl処理区分.Text)
        subKey(1)
        subStart()
        Assert.Equal({1, True}, {gintIniメンテMode, gblnIni実行chk})
        Assert.Equal("新規", frm.lbl処理区分.Text)
    End Sub

    Private Sub subSet(ByVal f As Form, ByVal res As DialogResult)
        ' Both answers enter the same values, so only the button clicked decides whether they take
        ' effect.
        f.Controls.OfType(Of ComboBox)().First().SelectedIndex = 1
        f.Controls.OfType(Of CheckBox)().First().Checked = True
        f.Controls.OfType(Of Button)().First(Function(b) b.DialogResult = res).PerformClick()
    End Sub

End Class
