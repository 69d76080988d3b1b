''' <summary>
''' Tests startup: Main with the header and layout the definition file sets, a missing definition
''' file, settings file or database, and a staff code missing from the settings. Because Main blocks
''' until its form closes, a timer fires inside Main's message loop, records the form's state and
''' presses F1.
''' </summary>
Public Class StartTests
    Inherits ScreenTest

    '起動（Sub Main）：ヘッダー、定義ファイルどおりの配置、F1 で終わって初期設定を書き戻す
    <Fact>
    Public Sub Main_ShowsHeaderAndLayout_F1Ends()
        Dim strHead() As String = Nothing
        Dim intLeft As Integer
        Dim blnOYACD As Boolean
        ' One second back allows for coarse file timestamps.
        Dim datStart As Date = Now.AddSeconds(-1)
        Dim tmr As New Timer With {.Interval = 300}
        AddHandler tmr.Tick, Sub()
                                 tmr.Stop()
                                 ' Last picks the newest instance if earlier forms are still open.
                                 Dim f As mFrmH1209MT = Application.OpenForms.OfType(Of mFrmH1209MT)().Last()
                                 strHead = f.CntHP.mcntHP_NAME.Clone()
                                 intLeft = f.lbl漢字.Left
                                 blnOYACD = f.lbl親CD.Visible
                                 f.CntFP.cntFkey_Down_Chk(1)
                             End Sub
        tmr.Start()
        modH1209MT.Main()
        Assert.Equal({"メーカマスタ  メンテナンス", "H1209MT"}, strHead.Take(2))
        Assert.Equal({"1", "1", "1", "管理者"}, {strHead(4), strHead(6), strHead(8), strHead(9)})
        Assert.Equal(12, intLeft)
        Assert.True(blnOYACD)
        Assert.True(File.GetLastWriteTime(mstrIni) > datStart)
    End Sub

    '設定ファイルやデータベースが無ければ開始できない。画面定義が無ければメッセージを出す
    <Fact>
    Public Sub Start_MissingSettingsOrDatabase_Refused()
        Dim strDef As String = Path.Combine(Application.StartupPath, "INI", "H1209MT_ﾒｰｶﾏｽﾀﾒﾝﾃ.xml")
        ' Restored in Finally so later tests still find the definition file even if subStart
        ' throws.
        File.Move(strDef, strDef & ".bak")
        Try
            subStart()
        Finally
            File.Move(strDef & ".bak", strDef)
        End Try
        Assert.Equal({"H1209MT"}, mlstDialog)
        ' A separate instance, so these failures leave gobjCommDB untouched.
        Dim objCommDB As New clsCommDB With {.mstrPATH = Application.StartupPath}
        Assert.False(objCommDB.pfc共通開始("無い.xml"))
        Assert.True(objCommDB.pfc共通開始(Nothing))
        objCommDB.Xml初期設定.Xmlオラクル &= ";Database=nothing_here"
        Assert.False(objCommDB.pfcDBOpen())
    End Sub

    '設定の担当者が未登録なら起動時に担当者一覧が開く
    <Fact>
    Public Sub Start_UnregisteredStaff_OpensStaffList()
        ' Changed before subStart; Dispose still restores the text read when the object was built.
        File.WriteAllText(mstrIni, File.ReadAllText(mstrIni).Replace("<Xml担当者>00001<", "<Xml担当者>00077<"))
        mqueAnswer.Enqueue(fncPick(1))
        subStart()
        Assert.Equal({"検索"}, mlstDialog)
        Assert.Equal({"1", "管理者"}, {frm.CntHP.mcntHP_NAME(8), frm.CntHP.mcntHP_NAME(9)})
    End Sub

End Class
