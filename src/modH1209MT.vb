''' <summary>
''' Holds the state shared by every screen of the program: the common database and settings object,
''' the master objects, the reusable search and password forms, and the settings copied into typed
''' globals. Main creates the shared objects before it runs the main form, so that form and its
''' handlers can use them from the start. The processing-mode names and colours give each mode (フリー,
''' 新規, 変更, 削除, 出力) one label text with a background and a foreground colour. The settings dialog
''' reads and writes the gIni values and also copies them back into gobjCommDB.Xml初期設定 for saving.
''' </summary>
Module modH1209MT

    Public gobjCommDB As clsCommDB          '共通（初期設定・ＤＢ）
    Public gobjTanto As clsTANTO            '担当者マスタ
    Public gobjMaker As clsMAKER            'メーカマスタ
    Public gFrmMs_Get As FrmMs_Get          'マスタ検索
    Public gFrmMaker_Dsp As Form
    Public gobjPassWord As FrmPassWord      'パスワード入力

    Public gstrPGMID As String = "H1209MT"
    Public gstrVER As String
    Public gstrAPL_PATH As String
    Public gintLastNns As Integer
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

    '初期設定（XML）
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    ''' <summary>
    ''' Index 0 to 2 into フリー, 新規 and 変更, as the settings dialog stores it.
    ''' </summary>
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    ''' <summary>
    ''' 1 means the maker list is used for searching.
    ''' </summary>
    Public gintIni検索 As Integer

    '処理区分の背景色・文字色・名称
    Public gcolBフリー As Color = Color.FromArgb(224, 224, 224)
    Public gcolB新規 As Color = Color.LightSkyBlue
    Public gcolB変更 As Color = Color.PaleGreen
    Public gcolB削除 As Color = Color.LightPink
    Public gcolB印字 As Color = Color.Khaki
    Public gcolFフリー As Color = Color.Black
    Public gcolF新規 As Color = Color.Blue
    Public gcolF変更 As Color = Color.DarkGreen
    Public gcolF削除 As Color = Color.Red
    Public gcolF印字 As Color = Color.Purple
    Public gstrフリー処理 As String = "フリー"
    Public gstr新規処理 As String = "新規"
    Public gstr変更処理 As String = "変更"
    Public gstr削除処理 As String = "削除"
    Public gstr印字処理 As String = "出力"

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Call subObject作成()
        Application.Run(New mFrmH1209MT)
    End Sub

    '画面が使う共通オブジェクトを作る
    Public Sub subObject作成()
        gobjCommDB = New clsCommDB
        gobjTanto = New clsTANTO
        gobjMaker = New clsMAKER
        ' A single search form is reused, and each time it is shown it reloads its list from its
        ' public fields.
        gFrmMs_Get = New FrmMs_Get
        gobjPassWord = New FrmPassWord
    End Sub

End Module
