' Maintains manufacturer master records: Load opens the shared database objects and copies the
' settings object into globals, and Shown wires the input boxes, builds the header and
' function-key panel, reads the screen-definition XML and insists on a valid staff code. Leaving
' txtメーカ looks the code up through gobjMaker and, depending on mint処理区分, either loads the record
' for change or delete, prepares a new entry, or rejects the code. Function keys arrive through
' CntFP events and KeyDown, switch modes, open the search and output dialogs, and on F12 call
' sub実行処理. sub実行処理 re-reads the record before inserting, updating or deleting, then resets the
' screen. The fields mint処理区分, mintMaker, Fkey, mblnChk_Cancel and mblnERR_On carry state between
' focus events and key handling.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Xml.XPath
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text
Imports cntFkeyPanel
Imports cntHaedPanel
Imports NnsTextBox
Public Class mFrmH1209MT

    ''' <summary>
    ''' One field definition built from 14 comma-separated values in the screen XML; an entry's
    ''' index in mudt項目Data is the Tag value that GotFocus and the Home key use to find it.
    ''' </summary>
    Structure 項目

        Dim mstrName As String      '項目名
        Dim mintLevel As Integer    '表示レベル
        Dim mintTag As Integer      'タグ番号
        Dim mintLine As Integer     '行   位置 
        Dim mintPos1 As Integer     '左項目 位置
        Dim mintPos2 As Integer     '右項目 位置
        Dim mintPos3 As Integer     'コメント 位置
        Dim mintPos4 As Integer     'クリア 項目 位置
        Dim mintIndex As Integer    'タブインデックス
        Dim mintTabStop As Integer  'タブストップ
        Dim mintHome As Integer     'ホーム
        Dim mstrNewSet As String    '新規セット項目
        Dim mstrMemo1 As String     'メモ1
        Dim mstrMemo2 As String     '項目帳票用
    End Structure

    ''' <summary>
    ''' Deserialized by XmlSerializer from the screen-definition file; each member is one
    ''' comma-separated definition string that subXml_to_項目Data splits.
    ''' </summary>
    Public Structure XmlData
        Dim Xml名称 As String
        Dim Xml会社 As String
        Dim Xmlメーカ As String
        Dim Xml漢字 As String
        Dim Xml仮名 As String
        Dim Xml親CD As String
    End Structure

    ''' <summary>
    ''' Index 0 is the staff lookup (mintHome 14), 1 is the company, and 2 to 5 are the maker,
    ''' kanji, kana and parent-code inputs; higher indexes keep default values.
    ''' </summary>
    Dim mudt項目Data(50) As 項目  '項目配列

    ''' <summary>
    ''' Set per field by sub画面項目セット処理; fnc新規登録処理 copies a field into the record only when its flag
    ''' is True.
    ''' </summary>
    Public mbln有効(50) As Boolean    '項目ごとに表示無のデータは　False

    ''' <summary>
    ''' Upper bound for cntTextBox and mudtItemNM, and the end of the handler-wiring loop, which
    ''' starts at 2.
    ''' </summary>
    Private mintMax_項目 As Integer = 5        '項目の数

    ''' <summary>
    ''' Relative path that subXml_画面定義_Read appends to either the system directory or the
    ''' application path.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\H1209MT_ﾒｰｶﾏｽﾀﾒﾝﾃ.xml"

    Private mstrXml画面定義_File As String             '指定画面定義XMLファイルパス
    ''' <summary>
    ''' Used both to read the XML file and to count kana bytes in sub文字修正.
    ''' </summary>
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    Public mXml画面定義 As XmlData = New XmlData       '指定XML構造体
    Private serializer As XmlSerializer = New XmlSerializer(GetType(XmlData))


    '入力用テキストボックスの配列
    Private cntTextBox(mintMax_項目) As NnsTextBox.NnsTextBox
    ''' <summary>
    ''' Enabled flags indexed by the F-key constants below; each mode change edits this array and
    ''' then calls subFkey_Function to push it to the panel.
    ''' </summary>
    Dim Fkey(24) As Boolean

    ''' <summary>
    ''' While True, txtメーカ_LostFocus skips its lookup; txtメーカ_LostFocus and subTANTO_Get clear it
    ''' when they finish.
    ''' </summary>
    Private mblnChk_Cancel As Boolean        'True = キャンセルボタン押下
    ''' <summary>
    ''' Set when validation fails or a staff check is pending; when it is True, mouse-over on F1, F3
    ''' or F13 sets the cancel flag.
    ''' </summary>
    Private mblnERR_On As Boolean        'True = ｴﾗｰON

    Private mblnFButton_On As Boolean        'True = Ｆボタンクリック

    ''' <summary>
    ''' Control that sub処理区分画面設定 focuses at its end; Shown sets it before that routine first runs,
    ''' and Leave and LostFocus update it.
    ''' </summary>
    Private mconCONTROL As New Control    'エラー時にFOCUSを設定するコントロール
    Private mlbl処理区分 As New Label
    Private mint処理区分 As Integer      '0=ﾌﾘｰ1=新規2=変更3=削除4=印字
    Private Const フリー As Integer = 0
    Private Const 新規 As Integer = 1
    Private Const 変更 As Integer = 2
    Private Const 削除 As Integer = 3
    Private Const 出力 As Integer = 4
    Private Const 印字 As Integer = 5
    Private Const 設定 As Integer = 6
    Private mintMaker As Integer
    ''' <summary>
    ''' These are indexes into Fkey and the CntFP arrays; F担当 and F設定 are 12 above F1 and F5, which
    ''' matches their labels.
    ''' </summary>
    Private Const F終了 As Integer = 1
    Private Const F中止 As Integer = 3
    Private Const Fフリー As Integer = 5
    Private Const F新規 As Integer = 6
    Private Const F変更 As Integer = 7
    Private Const F削除 As Integer = 8
    Private Const F出力 As Integer = 9
    Private Const F検索 As Integer = 11
    Private Const F実行 As Integer = 12
    Private Const F担当 As Integer = 13
    Private Const F設定 As Integer = 17

    ''' <summary>
    ''' Filled from each field's mstrMemo2 and handed to the output dialog.
    ''' </summary>
    Public mudtItemNM(mintMax_項目) As String   '項目名称

    ''' <summary>
    ''' Writes the staff code as five digits (42 becomes "00042"), the staff level and the last CSV
    ''' write path back into the settings object before the common end routine runs, then closes the
    ''' connection and releases the global objects.
    ''' </summary>
    Private Sub mFrmH1209MT_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        '初期設定ファイル書き込み（Write)
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        Call gobjCommDB.psb共通終了()
        gobjCommDB.mcnnMate.Close()

        gobjCommDB = Nothing
        gobjTanto = Nothing
        gFrmMs_Get = Nothing
        gFrmMaker_Dsp = Nothing

    End Sub


    ''' <summary>
    ''' If common start-up or the database open fails, End stops the process at once; otherwise the
    ''' one connection and common object are shared with the staff, maker and master-search objects.
    ''' </summary>
    Private Sub mFrmH1209MT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'バージョン情報取得
        gstrVER = "Ver " & Me.ProductVersion

        Me.ControlBox = False
        Me.Text = " "
        Me.SizeGripStyle = Windows.Forms.SizeGripStyle.Hide
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D

        gstrAPL_PATH = Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH

        '------------------------------------------------
        '共通開始処理
        '------------------------------------------------
        If Not gobjCommDB.pfc共通開始(Nothing) Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If


        '------------------------------------------------
        '２．データベースオープン
        '------------------------------------------------
        If Not gobjCommDB.pfcDBOpen() Then
            MsgBox("データベースに接続できませんでした。強制終了いたします。")
            End
        End If


        '共通クラスにDB接続をセット
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate


        '共通クラスに接続情報をセット
        gobjTanto.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gFrmMs_Get.mobjCmn = gobjCommDB


        '------------------------------------------------
        'サーバー 時刻 ～ INI(XML)ファイル読込み
        '------------------------------------------------
        Call gobjCommDB.pfcGetSysdate()

        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動

        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH

        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH

        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG

        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode

        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索

    End Sub

    Private Sub FrmH1209MT_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        '入力用テキストボックスの配列
        cntTextBox(2) = txtメーカ
        cntTextBox(3) = txt漢字
        cntTextBox(4) = txt仮名
        cntTextBox(5) = txtOYACD

        '項目数分ループ
        'LeaveとGotFocusのイベント追加
        For i As Integer = 2 To mintMax_項目
            AddHandler cntTextBox(i).Leave, AddressOf subTextBox_Leave
            AddHandler cntTextBox(i).GotFocus, AddressOf subTextBox_GotFocus
            AddHandler cntTextBox(i).MouseClick, AddressOf subTextBox_MouseClick
        Next


        'Fkey表示
        Call CntHP.mcntHP_Init()
        Call CntFP.mcntFP_Init()

        'ヘッド
        CntHP.mcntHP_NAME(0) = "メーカマスタ  メンテナンス"
        CntHP.mcntHP_NAME(1) = gstrPGMID
        CntHP.mcntHP_NAME(2) = gstrVER
        CntHP.mcntHP_NAME(3) = "店舗番号:"
        CntHP.mcntHP_NAME(4) = gintIni店舗
        CntHP.mcntHP_NAME(5) = "端末番号:"
        CntHP.mcntHP_NAME(6) = gintIni端末
        CntHP.mcntHP_NAME(7) = "担当者:"
        CntHP.mcntHP_NAME(8) = glngIni担当者

        '表示
        Call CntHP.mcntHP_Disp()

        'フッター
        CntFP.mcntFPintF_FUNC(0) = True
        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPstrL_NAME(F終了) = "F1"
        CntFP.mcntFPstrB_NAME(F終了) = "終了"
        CntFP.mcntFPcolBColor(F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(F終了) = Color.Black

        CntFP.mcntFPintF_FUNC(F中止) = False
        CntFP.mcntFPstrL_NAME(F中止) = "F3"
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F中止) = Color.LightPink
        CntFP.mcntFPcolFColor(F中止) = Color.Red


        '******************************************************************************
        CntFP.mcntFPintF_FUNC(Fフリー) = True
        CntFP.mcntFPstrL_NAME(Fフリー) = "F5"
        CntFP.mcntFPstrB_NAME(Fフリー) = "フリー"
        CntFP.mcntFPcolBColor(Fフリー) = gcolBフリー
        CntFP.mcntFPcolFColor(Fフリー) = gcolFフリー

        CntFP.mcntFPintF_FUNC(F新規) = True
        CntFP.mcntFPstrL_NAME(F新規) = "F6"
        CntFP.mcntFPstrB_NAME(F新規) = "新規"
        CntFP.mcntFPcolBColor(F新規) = gcolB新規
        CntFP.mcntFPcolFColor(F新規) = gcolF新規

        CntFP.mcntFPintF_FUNC(F変更) = True
        CntFP.mcntFPstrL_NAME(F変更) = "F7"
        CntFP.mcntFPstrB_NAME(F変更) = "変更"
        CntFP.mcntFPcolBColor(F変更) = gcolB変更
        CntFP.mcntFPcolFColor(F変更) = gcolF変更

        CntFP.mcntFPintF_FUNC(F削除) = True
        CntFP.mcntFPstrL_NAME(F削除) = "F8"
        CntFP.mcntFPstrB_NAME(F削除) = "削除"
        CntFP.mcntFPcolBColor(F削除) = gcolB削除
        CntFP.mcntFPcolFColor(F削除) = gcolF削除

        CntFP.mcntFPintF_FUNC(F出力) = True
        CntFP.mcntFPstrL_NAME(F出力) = "F9"
        CntFP.mcntFPstrB_NAME(F出力) = "出力"
        CntFP.mcntFPcolBColor(F出力) = gcolB印字
        CntFP.mcntFPcolFColor(F出力) = gcolF印字

        CntFP.mcntFPintF_FUNC(F検索) = False
        CntFP.mcntFPstrL_NAME(F検索) = "F11"
        CntFP.mcntFPstrB_NAME(F検索) = "検索"
        CntFP.mcntFPcolBColor(F検索) = Color.LightGray
        CntFP.mcntFPcolFColor(F検索) = Color.Black

        CntFP.mcntFPintF_FUNC(F実行) = False    '初期設定がFalseだったので，要らないかと思ったが微妙に仕組みが違う
        CntFP.mcntFPstrL_NAME(F実行) = "F12"
        CntFP.mcntFPstrB_NAME(F実行) = "実行"
        CntFP.mcntFPcolBColor(F実行) = Color.WhiteSmoke
        CntFP.mcntFPcolFColor(F実行) = Color.DarkGreen

        CntFP.mcntFPintF_FUNC(F担当) = True        '初期設定
        CntFP.mcntFPstrL_NAME(F担当) = "F1 "
        CntFP.mcntFPstrB_NAME(F担当) = "担当者"
        CntFP.mcntFPcolBColor(F担当) = Color.LightGray    '背景色
        CntFP.mcntFPcolFColor(F担当) = Color.Black        '前景色

        CntFP.mcntFPintF_FUNC(F設定) = True        '初期設定
        CntFP.mcntFPstrL_NAME(F設定) = "F5 "
        CntFP.mcntFPstrB_NAME(F設定) = "設定"
        CntFP.mcntFPcolBColor(F設定) = Color.LightGray    '背景色
        CntFP.mcntFPcolFColor(F設定) = Color.Black        '前景色

        '******************************************************************************
        Fkey = CntFP.mcntFPintF_FUNC
        Call CntFP.cntsubFP_Disp(1)

        'Xml読込(Def定義)
        mconCONTROL = txtメーカ

        mint処理区分 = フリー

        'Xml読込項目定義
        Call sub処理区分画面設定()

        ' The definitions are read before the staff check because subTANTO_OK lays out the fields
        ' from mudt項目Data.
        Call subXml_画面定義_Read()
        Call sub画面初期化()
        mblnChk_Cancel = False

        '初期起動
        Call subTANTO_Get(False)
        CntHP.mcntHP_NAME(8) = glngIni担当者

        ' A failed check opens the staff search, whose choice is written to header slot 8, so the
        ' loop repeats until that slot holds a positive code.
        While CLng(CntHP.mcntHP_NAME(8)) <= 0
            Call subTANTO_Get(False)
        End While
        '表示
        CntHP.mcntHP_Disp()

        txtメーカ.Focus()
        txtメーカ.Enabled = True

    End Sub
    ''' <summary>
    ''' Copies the Fkey flags into the panel and redraws page 1.
    ''' </summary>
    Private Sub subFkey_Function()

        CntFP.mcntFPintF_FUNC = Fkey
        Call CntFP.cntsubFP_Disp(1)

    End Sub

    ''' <summary>
    ''' With a Tag of 3, for example, the label shows mudt項目Data(3).mstrMemo1, the guidance text for
    ''' the kanji box.
    ''' </summary>
    Private Sub subTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        'MEMO1　へ項目名をセット
        Dim Array_Num As Integer
        Array_Num = CType(CType(sender, System.Windows.Forms.TextBox).Tag, Integer)
        lblMemo1.Text = mudt項目Data(Array_Num).mstrMemo1
    End Sub
    ''' <summary>
    ''' Remembers the active control so a later mode change can give focus back to it.
    ''' </summary>
    Private Sub subTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        mconCONTROL = Me.ActiveControl
    End Sub

    ''' <summary>
    ''' Moves panel focus to the F12 (実行) button.
    ''' </summary>
    Private Sub subFocus実行()

        Call Me.CntFP.cntsubFP_Focus(F実行)

    End Sub
    ''' <summary>
    ''' Places each field at the line and positions given in its definition. The maker field is
    ''' always shown. Fields 3 to 5 appear only if their level is above 0 and is at least the
    ''' terminal level or at least the staff level. For example, a level of 2 with a terminal level
    ''' of 3 and a staff level of 1 is shown, because 2 &gt;= 1, while a level of 0 is always
    ''' hidden.
    ''' </summary>
    Private Sub sub画面項目セット処理()
        Dim Array_Index As Integer

        mudtItemNM(1) = mudt項目Data(1).mstrMemo2

        lblMemo1.Text = "メーカコードを入力して下さい　１－９９９９９９９９９"

        '---------------------------------
        'メーカ         ２
        '---------------------------------
        Array_Index = 2
        ' Cleared first and set again after layout, so the flag is True only once the field has
        ' been placed.
        mbln有効(Array_Index) = False

        '項目名　ラベル
        With lblメーカ
            .Visible = True
            .Text = mudt項目Data(Array_Index).mstrName
            .Top = mudt項目Data(Array_Index).mintLine
            .Left = mudt項目Data(Array_Index).mintPos1
        End With

        '項目　テキスト
        With txtメーカ
            .Visible = True
            .Top = mudt項目Data(Array_Index).mintLine
            .Left = mudt項目Data(Array_Index).mintPos2
            .TabIndex = mudt項目Data(Array_Index).mintIndex
            .TabStop = mudt項目Data(Array_Index).mintTabStop
            .NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMER
            ' Nine digits covers the range 1 to 999999999 that the guidance text and the search
            ' dialogs use.
            .NnsMaxByte = 9
            .MaxLength = 9
        End With

        'コメント
        With lblメーカコメント
            .Top = mudt項目Data(Array_Index).mintLine
            .Left = mudt項目Data(Array_Index).mintPos3
        End With

        mudtItemNM(Array_Index) = mudt項目Data(Array_Index).mstrMemo2
        mbln有効(Array_Index) = True

        '---------------------------------
        '漢字名　           ３
        '---------------------------------
        Array_Index = 3
        lbl漢字.Visible = False
        txt漢字.Visible = False
        mbln有効(Array_Index) = False

        ' A level of 0 means the definition hides the field, whatever the terminal and staff
        ' levels are.
        If mudt項目Data(Array_Index).mintLevel > 0 Then
            If mudt項目Data(Array_Index).mintLevel >= gintIni端末Level Or mudt項目Data(Array_Index).mintLevel >= gintIni担当Level Then
                '項目名
                With lbl漢字
                    .Visible = True
                    .Text = mudt項目Data(Array_Index).mstrName
                    .Top = mudt項目Data(Array_Index).mintLine
                    .Left = mudt項目Data(Array_Index).mintPos1
                End With

                '項目
                With txt漢字
                    .Visible = True
                    .Top = mudt項目Data(Array_Index).mintLine
                    .Left = mudt項目Data(Array_Index).mintPos2
                    .TabIndex = mudt項目Data(Array_Index).mintIndex
                    .TabStop = mudt項目Data(Array_Index).mintTabStop
                    ' The byte limit and MaxLength are both 30 for the kanji name.
                    .NnsMaxByte = 30
                    .MaxLength = 30
                    .NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ZENKAKU
                    .TextAlign = HorizontalAlignment.Left
                End With
                mudtItemNM(Array_Index) = mudt項目Data(Array_Index).mstrMemo2
                mbln有効(Array_Index) = True

                ' gintLastNns tracks the highest TabIndex among the fields that are shown.
                If mudt項目Data(Array_Index).mintIndex > gintLastNns Then
                    gintLastNns = mudt項目Data(Array_Index).mintIndex
                End If
            End If
        End If

        '---------------------------------
        '仮名名　           ４
        '---------------------------------
        Array_Index = 4
        lbl仮名.Visible = False
        txt仮名.Visible = False
        mbln有効(Array_Index) = False

        If mudt項目Data(Array_Index).mintLevel > 0 Then
            If mudt項目Data(Array_Index).mintLevel >= gintIni端末Level Or mudt項目Data(Array_Index).mintLevel >= gintIni担当Level Then

                '項目名
                With lbl仮名
                    .Visible = True
                    .Text = mudt項目Data(Array_Index).mstrName
                    .Top = mudt項目Data(Array_Index).mintLine
                    .Left = mudt項目Data(Array_Index).mintPos1
                End With

                '項目
                With txt仮名
                    .Visible = True
                    .Top = mudt項目Data(Array_Index).mintLine
                    .Left = mudt項目Data(Array_Index).mintPos2
                    .TabIndex = mudt項目Data(Array_Index).mintIndex
                    .TabStop = mudt項目Data(Array_Index).mintTabStop
                    ' The 20 here matches the byte limit that sub文字修正 enforces on the kana text.
                    .NnsMaxByte = 20
                    .MaxLength = 20
                    .NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ZENKAKU
                    .TextAlign = HorizontalAlignment.Left
                End With

                mudtItemNM(Array_Index) = mudt項目Data(Array_Index).mstrMemo2
                mbln有効(Array_Index) = True

                If mudt項目Data(Array_Index).mintIndex > gintLastNns Then
                    gintLastNns = mudt項目Data(Array_Index).mintIndex
                End If
            End If
        End If

        '---------------------------------
        '親CD  　           ５
        '---------------------------------
        Array_Index = 5
        lbl親CD.Visible = False
        txtOYACD.Visible = False
        mbln有効(Array_Index) = False

        If mudt項目Data(Array_Index).mintLevel > 0 Then
            If mudt項目Data(Array_Index).mintLevel >= gintIni端末Level Or mudt項目Data(Array_Index).mintLevel >= gintIni担当Level Then

                '項目名
                With lbl親CD
                    .Visible = True
                    .Text = mudt項目Data(Array_Index).mstrName
                    .Top = mudt項目Data(Array_Index).mintLine
                    .Left = mudt項目Data(Array_Index).mintPos1
                End With

                '項目
                With txtOYACD
                    .Visible = True
                    .Top = mudt項目Data(Array_Index).mintLine
                    .Left = mudt項目Data(Array_Index).mintPos2
                    .TabIndex = mudt項目Data(Array_Index).mintIndex
                    .TabStop = mudt項目Data(Array_Index).mintTabStop
                    .NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMER
                    .NnsMaxByte = 9
                    .MaxLength = 9
                End With

                mudtItemNM(Array_Index) = mudt項目Data(Array_Index).mstrMemo2
                mbln有効(Array_Index) = True

                If mudt項目Data(Array_Index).mintIndex > gintLastNns Then
                    gintLastNns = mudt項目Data(Array_Index).mintIndex
                End If
            End If
        End If


        ' Hands the visibility flags to gobjMaker.
        gobjMaker.mbln有効 = mbln有効


    End Sub
    ''' <summary>
    ''' Clears the inputs, enables every key except F12, unlocks the maker box and sets mintMaker to
    ''' 0. The mode is reset from gintIniメンテMode only when that value is below 削除.
    ''' </summary>
    Private Sub sub画面初期化()

        txtメーカ.Text = ""
        txt漢字.Text = ""
        txt仮名.Text = ""
        txtOYACD.Text = " "

        Fkey(F終了) = True
        Fkey(F中止) = True
        Fkey(Fフリー) = True
        Fkey(F新規) = True
        Fkey(F変更) = True
        Fkey(F削除) = True
        Fkey(F出力) = True
        Fkey(F検索) = True
        Fkey(F実行) = False
        Fkey(F担当) = True
        Fkey(F設定) = True

        Call subFkey_Function()

        mblnChk_Cancel = False
        ' For example, a setting of 1 returns the screen to 新規 after every reset; a setting of 3
        ' or more leaves mint処理区分 unchanged.
        If gintIniメンテMode < 削除 Then
            mint処理区分 = gintIniメンテMode
            Call sub処理区分画面設定()
        End If

        lblメーカコメント.Text = ""
        txtメーカ.Enabled = True
        txtメーカ.Focus()

        mintMaker = 0

    End Sub

    ''' <summary>
    ''' Shift shows panel page 2. Home opens the search for the focused field when its definition
    ''' has mintHome &gt; 0. Up and Down move through the tab order. PageUp goes to the maker box,
    ''' or to the field after it when the box is disabled, and PageDown goes to the control before
    ''' the maker box.
    ''' </summary>
    Private Sub FrmH1209MT_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Windows.Forms.Keys.ShiftKey Then
            Call CntFP.cntsubFP_Disp(2)
        ElseIf e.KeyCode >= Windows.Forms.Keys.F1 And e.KeyCode <= Windows.Forms.Keys.F24 Then
            ' Keys.F1 is 112, so F6 (117) becomes 117 - 112 + 1 = 6, which is F新規.
            Call CntFP.cntFkey_Down_Chk(e.KeyCode - Windows.Forms.Keys.F1 + 1)
        ElseIf e.KeyCode = Windows.Forms.Keys.Home Then
            If mudt項目Data(CType(Me.ActiveControl.Tag, Integer)).mintHome > 0 Then
                '検索ヘルプ
                Call subHome_Key_Down(CType(Me.ActiveControl.Tag, Integer))
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.Up Then       '上カーソル
            ' Moving up from the kanji box sets the cancel flag, so the next txtメーカ_LostFocus
            ' skips its lookup.
            If Me.ActiveControl.Name = "txt漢字" Then
                mblnChk_Cancel = True
            End If
            SelectNextControl(Me.ActiveControl, False, True, True, True)
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then     '下カーソル
            SelectNextControl(Me.ActiveControl, True, True, True, True)
        ElseIf e.KeyCode = Windows.Forms.Keys.PageUp Then
            If txtメーカ.Enabled = True Then
                txtメーカ.Focus()
            Else
                SelectNextControl(txtメーカ, True, True, True, True)
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.PageDown Then
            SelectNextControl(txtメーカ, False, True, True, True)

        End If

    End Sub

    ''' <summary>
    ''' Releasing Shift brings back panel page 1.
    ''' </summary>
    Private Sub FrmH1209MT_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp


        If e.KeyCode = Windows.Forms.Keys.ShiftKey Then
            Call CntFP.cntsubFP_Disp(1)
        End If

    End Sub

    ''' <summary>
    ''' e is True when the mouse enters button intI and False when it leaves. Mouse-over happens
    ''' before the click takes focus, so the flags set here are already in place when
    ''' txtメーカ_LostFocus runs.
    ''' </summary>
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse

        '  Select Caseで処理するとメニュー領域のFKEYはクリックと同時に処理を行うため
        ' ボタンマウスオーバー時処理     'Fボタン上にマウスカーソルがある状態を示すフラグをON or OFF
        If e = False Then                          'ボタンからマウスが離れた時の処理

            'キャンセルフラグクリア
            mblnChk_Cancel = False                   'Fボタンが押されてない事を示すフラグをOFFに

            'Fボタン押下フラグクリア
            mblnFButton_On = False                   'Fボタンが押されてない事を示すフラグをOFFに
            ' Leaving the button turns the maker box's exit check back on.
            txtメーカ.NnsExitCheck = True

        Else
            If intI = F終了 Or intI = F中止 Or intI = F担当 Then       '終了か中止か担当か

                'Fボタン押下フラグセット
                Dim Array_Num As Integer
                Array_Num = CType(Me.ActiveControl.Tag, Integer)

                ' Tag 2 is the maker box; its exit check is turned off so that clicking F1, F3 or
                ' F13 does not trigger it.
                Select Case Array_Num
                    Case 2
                        txtメーカ.NnsExitCheck = False
                End Select

                'ERR　フラグ　ON 時
                If mblnERR_On = True And mblnFButton_On = False Then         'ERR表示中 かつ　Fボタンクリックでない場合　
                    mblnChk_Cancel = True
                End If

            End If

            'キャンセルフラグセット
            If intI = F終了 Then
                mblnChk_Cancel = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles key numbers 1 to 24 from the panel. F5 to F8 only change the mode and colours, F9
    ''' opens output, F11 runs the maker search (definition 2), F13 runs the staff search
    ''' (definition 0) and F17 opens the settings dialog.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        '終了
        If e = F終了 Then
            '終了
            Call subResetErr()
            Me.Close()

            '中止
        ElseIf e = F中止 Then
            '中止
            Call subResetErr()
            Call sub画面初期化()

            'Fkey フリー
        ElseIf e = Fフリー Then
            mint処理区分 = フリー
            Call sub処理区分画面設定()

            'Fkey 新規
        ElseIf e = F新規 Then
            mint処理区分 = 新規
            Call sub処理区分画面設定()

            'Fkey　変更
        ElseIf e = F変更 Then
            mint処理区分 = 変更
            Call sub処理区分画面設定()

            'Fkey　削除
        ElseIf e = F削除 Then
            mint処理区分 = 削除
            Call sub処理区分画面設定()

            'Fkey 印字
        ElseIf e = F出力 Then
            Call subOUT()

            'Fkey 検索
        ElseIf e = F検索 Then
            '検索ヘルプ
            Call subHome_Key_Down(2)

            'Fkey 実行
        ElseIf e = F実行 Then


            ' The shared error flag on NnsTextBox blocks execution; focus moves forward from the
            ' panel instead.
            If NnsTextBox.NnsTextBox.NnsErrValueSh = True Then
                SelectNextControl(CntFP, True, True, True, True)
            Else
                Call sub実行処理()
            End If


        ElseIf e = F担当 Then
            '担当者変更
            mblnChk_Cancel = True
            ' Tag 0 maps to mintHome 14, the staff master; the cancel flag stops the maker lookup
            ' while the dialog is open.
            Call subHome_Key_Down(0)

        ElseIf e = F設定 Then
            '設定
            Dim frm設定 As New FrmH1209MT_設定
            frm設定.ShowDialog()
            frm設定 = Nothing
            CntFP.cntsubFP_Disp(1)
        End If
        e = 0      'クリア

    End Sub
    ''' <summary>
    ''' Clears the error flag so that closing the form or resetting it does not carry an error state
    ''' forward.
    ''' </summary>
    Private Sub subResetErr()
        'ERR　フラグ　=　FALSE
        If mblnERR_On = True Then           'ERR表示中
            mblnERR_On = False
            Exit Sub
        End If
    End Sub

    '   【　Ｆ９・印刷指示処理　】
    Private Sub subOUT()
        ' Opens the output dialog for master 9 in mode 1, with the company code, all fifty
        ' validity flags set and the field names from mudtItemNM.
        Dim FrmMaker_Out As New FrmMAKER_Out.mFrmMAKER_OUT

        With FrmMaker_Out
            .mintInMode = 1                 '名称再利用
            .mintInMaster = 9
            .mintInKaisya = gintIni会社
            ' Set before ShowDialog so that txtメーカ_LostFocus does not look up a code while the
            ' dialog is shown.
            mblnChk_Cancel = True
            For i = 1 To 50
                .mblnIn有効(i) = True
            Next

            .mudtItemNM = mudtItemNM
            .ShowDialog()
            FrmMaker_Out = Nothing
            .mintInMode = 0
        End With
    End Sub

    ''' <summary>
    ''' Sets the form's background colour and the mode label's colour and text from mint処理区分; 印字 and
    ''' 設定 match no case and leave both as they are. It then focuses mconCONTROL.
    ''' </summary>
    Private Sub sub処理区分画面設定()

        Select Case mint処理区分
            Case フリー
                BackColor = gcolBフリー
                lbl処理区分.ForeColor = gcolFフリー
                lbl処理区分.Text = gstrフリー処理
            Case 新規
                BackColor = gcolB新規
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF新規
                lbl処理区分.Text = gstr新規処理
            Case 変更
                BackColor = gcolB変更
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF変更
                lbl処理区分.Text = gstr変更処理
            Case 削除
                BackColor = gcolB削除
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF削除
                lbl処理区分.Text = gstr削除処理
            Case 出力
                BackColor = gcolB印字
                lbl処理区分.Text = gstr印字処理
                lbl処理区分.ForeColor = gcolF印字
                lbl処理区分.Text = gstr印字処理
        End Select

        mconCONTROL.Focus()
    End Sub
    ''' <summary>
    ''' intTag selects a definition whose mintHome names the master to search. Master 9 with
    ''' gintIni検索 = 1 uses the FrmMAKER_Out selection dialog. Every other case uses the shared
    ''' gFrmMs_Get form, and its result is handled by master: 9 fills the maker box, 14 changes the
    ''' staff, and 10 to 13 take no action.
    ''' </summary>
    Private Sub subHome_Key_Down(ByVal intTag As Integer)

        Dim Array_Number As Integer
        Array_Number = mudt項目Data(intTag).mintHome


        '-------------------------------------------------------------------
        'マスタ取得
        '-------------------------------------------------------------------

        If Array_Number = 9 And gintIni検索 = 1 Then

            Dim FrmMaker_Out As New FrmMAKER_Out.mFrmMAKER_OUT
            With FrmMaker_Out
                .mblnInCond1_Flag = False
                .mstrInCond1_Name = "メーカ:"
                .mlngInCond1_From = 0
                .mlngInCond1_To = 999999999

                .mblnInCond2_Flag = True
                .mstrInCond2_Name = "メーカ:"
                .mlngInCond2_From = 0
                .mlngInCond2_To = 999999999

                .mintInMode = 0                 '名称再利用
                .mintInMaster = Array_Number
                .mintInKaisya = gintIni会社
                ' Keeps txtメーカ_LostFocus from looking up a code while the dialog is shown.
                mblnChk_Cancel = True
                .mblnIn有効 = mbln有効
                .mbln選択 = True

                .ShowDialog()
                Me.ActiveControl.Focus()
                FrmMaker_Out = Nothing
                .mbln選択 = False
                If .mblnOutFlag = True Then
                    txtメーカ.Text = .mlngOutCD
                    ' Tabbing out of the maker box lets its LostFocus look up the chosen code.
                    SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
            End With

        Else

            ' gFrmMs_Get is shared, so both condition sets are reset here before the new search
            ' values are applied.
            With gFrmMs_Get

                .mblnInCond1_Flag = False
                .mstrInCond1_Name = ""
                .mlngInCond1_From = 0
                .mlngInCond1_To = 0

                .mblnInCond2_Flag = False
                .mstrInCond2_Name = ""
                .mlngInCond2_From = 0
                .mlngInCond2_To = 0

                .mintInMaster = Array_Number
                .mintInKaisya = gintIni会社
                mblnChk_Cancel = True

                .mblnInCond1_Flag = False
                .mstrInCond1_Name = "メーカ:"
                .mlngInCond1_From = 0
                .mlngInCond1_To = 999999999

                If .mblnInCond1_Flag = True Then
                    .Height = 500
                    If .mblnInCond2_Flag = True Then
                        .Height = 500 + 25
                    End If
                End If

                .ShowDialog()
                Me.ActiveControl.Focus()

                If .mblnOutFlag = True Then
                    Select Case .mintInMaster

                        Case 9
                            txtメーカ.Text = .mlngOutCD
                            SelectNextControl(Me.ActiveControl, True, True, True, True)

                        Case 14 '担当者

                            CntHP.mcntHP_NAME(8) = .mlngOutCD.ToString
                            ' Cleared because subTANTO_Get does nothing while the cancel flag is
                            ' True, and the flag was set above.
                            mblnChk_Cancel = False
                            ' True makes subTANTO_Get ask for the password when the chosen staff
                            ' member has one.
                            Call subTANTO_Get(True)

                            'Tabキー押下
                            SelectNextControl(Me.ActiveControl, True, True, True, True)

                            'ボタン表示（担当者）
                            Call subFkey_Function()
                            txtメーカ.Focus()
                        Case 10

                        Case 11

                        Case 12

                        Case 13

                    End Select

                    'なしの場合（担当者）
                ElseIf intTag = 0 Then
                    'ボタン表示（担当者）
                    Call subFkey_Function()
                End If
            End With

        End If

    End Sub

    ''' <summary>
    ''' Skips the lookup while the cancel flag or the box's own error flag is set, and flags an
    ''' error for an empty box. Otherwise it converts the code and looks it up for the current
    ''' company. The cancel flag is cleared at the end on every path except the early exit when
    ''' gobjCommDB is Nothing.
    ''' </summary>
    Private Sub txtメーカ_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtメーカ.LostFocus

        Dim int_Maker As Integer
        Dim bln_Get As Boolean

        mconCONTROL = Me.ActiveControl

        'キャンセル時は処理を飛ばす
        If mblnChk_Cancel = True Or txtメーカ.NnsErrValue = True Then
            GoTo Sec_txtメーカ_LostFocus
        End If

        'Nullのときはメッセージを表示して抜ける。
        If txtメーカ.Text = vbNullString Then
            txtメーカ.Focus()
            mblnERR_On = True
            GoTo Sec_txtメーカ_LostFocus
        End If

        'マスタデータ取得
        int_Maker = CInt(Mid(txtメーカ.Text, 1, 10))

        'データベースがオープンされているかどうかを調べる
        If IsNothing(gobjCommDB) = True Then
            Exit Sub
        End If

        'マスタ取得
        ReDim gobjMaker.mudtMAKER(0)
        With gobjMaker.mudtMAKER(0)
            .mintKAISYA = gintIni会社
            .mintCD = int_Maker
        End With
        bln_Get = gobjMaker.fncメーカ_get()

        If bln_Get = True Then
            subメーカ判定_Get(int_Maker)
        Else
            subメーカ判定_Noget(int_Maker)
        End If


Sec_txtメーカ_LostFocus:

        '*************************
        mblnChk_Cancel = False

    End Sub
    ''' <summary>
    ''' Handles a code that already exists. In free, change or delete mode the record is shown, free
    ''' becomes change, only F3, F7, F8 and F12 stay enabled, and the code is stored in mintMaker.
    ''' In new mode the code is rejected and the box is cleared.
    ''' </summary>
    Private Sub subメーカ判定_Get(ByVal intMaker As Integer)   '
        If mint処理区分 = フリー Or mint処理区分 = 変更 Or mint処理区分 = 削除 Then

            '   メーカNAME、NOTE表示!!
            Call subメーカ内容表示()

            'メッセージ　クリア
            lblメーカコメント.Text = ""

            'Fkey 表示
            '   mintKubun = 変更　   TEMPでキープ
            If mint処理区分 = フリー Then
                mint処理区分 = 変更
            End If
            Call sub処理区分画面設定()

            Fkey(F終了) = False
            Fkey(F中止) = True
            Fkey(Fフリー) = False
            Fkey(F新規) = False
            Fkey(F変更) = True
            Fkey(F削除) = True
            Fkey(F出力) = False
            Fkey(F検索) = False
            Fkey(F実行) = True
            Fkey(F担当) = False
            Fkey(F設定) = False
            Call subFkey_Function()

            'ERR　フラグ　=　FALSE
            mblnERR_On = False

            ' Focus is moved to the kanji box before the maker box is disabled, so it lands on the
            ' kanji field.
            txt漢字.Focus()
            txtメーカ.Enabled = False

            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)

            mintMaker = intMaker

        Else
            '   メーカコメント表示
            lblメーカコメント.Text = intMaker & " " & "は登録済みです。"
            MsgBox("すでにメーカ登録済みです。", , "注意")
            '   エラーフラグセット
            mblnERR_On = True
            txtメーカ.Text = ""     'txtメーカクリア
            txtメーカ.Focus()       'txtメーカへカーソル移動

        End If
    End Sub
    ''' <summary>
    ''' Handles a code that does not exist. In free or new mode the screen switches to new and only
    ''' F3 and F12 stay enabled. In change or delete mode the code is rejected as not registered.
    ''' </summary>
    Private Sub subメーカ判定_Noget(ByVal intMaker As Integer)
        If mint処理区分 = フリー Or mint処理区分 = 新規 Then
            '   メーカCOMMENT クリア
            lblメーカコメント.Text = ""

            'Fkey
            mint処理区分 = 新規
            Call sub処理区分画面設定()

            Fkey(F終了) = False
            Fkey(F中止) = True
            Fkey(Fフリー) = False
            Fkey(F新規) = False
            Fkey(F変更) = False
            Fkey(F削除) = False
            Fkey(F出力) = False
            Fkey(F検索) = False
            Fkey(F実行) = True
            Fkey(F担当) = False
            Fkey(F設定) = False

            'ERR　フラグ　=　FALSE
            mblnERR_On = False

            '   メーカNAME～ CONTROL,Fkey,MESS 変更
            txtメーカ.Enabled = False

            Call subFkey_Function()
            txtメーカ.Focus()

            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)
            mintMaker = intMaker
            ' The parent code starts as the maker's own code; code 123, for example, gives "123".
            txtOYACD.Text = Format(mintMaker, "0")

        Else
            '   メーカコメント表示
            lblメーカコメント.Text = intMaker & " " & "は未登録です。"
            MsgBox("メーカは未登録です。", , "注意")
            '   エラーフラグセット
            mblnERR_On = True
            txtメーカ.Text = ""     'txtメーカクリア
            txtメーカ.Focus()       'txtメーカへカーソル移動

        End If

    End Sub

    ''' <summary>
    ''' Copies the name, kana and parent code from record 0 into the boxes; a parent code of 0 shows
    ''' as "0".
    ''' </summary>
    Private Sub subメーカ内容表示()
        With gobjMaker.mudtMAKER(0)
            txt漢字.Text = .mstrNM
            txt仮名.Text = .mstrKANA
            txtOYACD.Text = Format(.mintOYACD, "0")
        End With

    End Sub

    ''' <summary>
    ''' Sets the error flag first and clears it only through subTANTO_OK. When the cancel flag is
    ''' not set, the header's staff code is checked through gobjTanto. blnCheck False skips the
    ''' password, and True prompts for it only when the staff member has a non-zero password. A
    ''' wrong password or an unknown staff code opens the staff search, which can call back into
    ''' this routine. The header is redrawn and the cancel flag cleared on every path.
    ''' </summary>
    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)

        Dim long_TANTO As Long

        'ERR　フラグ　=　ON
        mblnERR_On = True

        If mblnChk_Cancel <> True Then

            ' Header slot 8 holds text, and it is converted to Long implicitly under Option Strict
            ' Off.
            long_TANTO = CntHP.mcntHP_NAME(8)

            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = long_TANTO

            Dim blnHantei_TANTO As Boolean
            blnHantei_TANTO = gobjTanto.fncTANTO_Check()

            If blnHantei_TANTO = True Then
                If blnCheck = False Then
                    Call subTANTO_OK(long_TANTO)
                Else
                    ' A stored password of 0 means no password has been set.
                    If gobjTanto.mintPassWord = 0 Then      'パスワード　セット　なし
                        Call subTANTO_OK(long_TANTO)
                    Else
                        Call gobjPassWord.ShowDialog()
                        If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then
                            Call subTANTO_OK(long_TANTO)
                        Else
                            MsgBox("パスワードが違います。担当者入力できません")
                            'ERR　フラグ　=　ON
                            mblnERR_On = True
                            Call subHome_Key_Down(0)
                        End If
                    End If
                End If
            Else
                CntHP.mcntHP_NAME(9) = "担当者未登録"

                'ERR　フラグ　=　ON
                mblnERR_On = True
                Call subHome_Key_Down(0)

            End If

        End If      'マスタ取得

        '共通ヘッダへ表示
        Call CntHP.mcntHP_Disp()
        mblnChk_Cancel = False
    End Sub
    ''' <summary>
    ''' Stores the staff member in the header and the globals, then lays out the fields. The layout
    ''' comes last because field visibility depends on gintIni担当Level, which is updated here.
    ''' </summary>
    Private Sub subTANTO_OK(ByVal lngTANTO As Long)

        CntHP.mcntHP_NAME(8) = lngTANTO
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel

        'ERR　フラグ　=　OFF
        mblnERR_On = False

        If txtメーカ.Enabled = True Then
            txtメーカ.Focus()
        Else
            SelectNextControl(txtメーカ, True, True, True, True)
        End If

        '画面項目　表示設定
        Call sub画面項目セット処理()

    End Sub

    '漢 to 仮半角カタカナ変換
    Private Sub Txt漢字_NnsFurigana(ByVal strFurigana As String) Handles txt漢字.NnsFurigana
        '仮名ＯＫ
        If strFurigana <> Nothing Then
            ' Appends each reading the kanji box reports to the kana box, then trims the kana to
            ' its byte limit.
            Me.txt仮名.Text = Me.txt仮名.Text & strFurigana
            Debug.Print("漢字")
            Call sub文字修正()

        Else
            ' In VB string comparison an empty string equals Nothing, so an empty reading also
            ' clears the kana box.
            Me.txt仮名.Text = ""
        End If

    End Sub

    Private Sub txt仮名_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt仮名.LostFocus
        ' Applies the same narrowing and trimming when the user edits the kana directly.
        Call sub文字修正()

    End Sub

    ''' <summary>
    ''' Converts full-width characters to half-width, keeps the first 20 characters, then drops the
    ''' last character until the text fits in 20 Shift_JIS bytes. Half-width katakana take 1 byte
    ''' and kanji take 2, so 12 kanji (24 bytes) are cut to 10 (20 bytes).
    ''' </summary>
    Private Sub sub文字修正()
        Dim i As Integer = 20       '仮名バイト数

        '全角カナ→半角カナ変換
        Me.txt仮名.Text = Mid(StrConv(txt仮名.Text, VbStrConv.Narrow), 1, i)

        While Shift_JIS.GetByteCount(Me.txt仮名.Text) > i
            Me.txt仮名.Text = Mid(Me.txt仮名.Text, 1, Len(Me.txt仮名.Text) - 1)
        End While


    End Sub


    '実行処理
    Private Sub sub実行処理()

        ' Asks for confirmation if gblnIni実行chk is set, then re-reads the record for mintMaker. A
        ' new entry must still be absent, and a change or delete target must still exist. On
        ' success the result goes to the panel message; on failure a message box is shown. The
        ' screen is then reset on both paths.
        Dim strMsg As String = ""
        Dim bln_Get As Boolean
        Dim bln_Ans As Boolean
        Dim intAns As DialogResult

        ' Answering No leaves the screen as it is, without running the reset.
        If gblnIni実行chk = True Then
            '------------------------------------------------
            '   処理区分　確認
            '------------------------------------------------
            If mint処理区分 = 新規 Then

                strMsg = "　新規登録処理　を実行してもいいですか？　"

            ElseIf mint処理区分 = 変更 Then

                strMsg = "　変更登録処理　を実行してもいいですか？　"

            ElseIf mint処理区分 = 削除 Then

                strMsg = "　削除処理　を実行してもいいですか？　"

            End If

            intAns = MessageBox.Show(strMsg, "確認", MessageBoxButtons.YesNo)
            If intAns = DialogResult.No Then
                Exit Sub
            End If
        End If

        '------------------------------------------------
        '   マスター　既存データ取得
        '------------------------------------------------
        With gobjMaker.mudtMAKER(0)
            ' The key is reloaded before fncメーカ_get so that record 0 holds the current stored
            ' values.
            .mintKAISYA = gintIni会社
            .mintCD = mintMaker
        End With
        bln_Get = gobjMaker.fncメーカ_get()


        '------------------------------------------------
        '   マスター　更新(新規・変更・削除)
        '------------------------------------------------
        If mint処理区分 = 新規 Then
            '------------------------------------------------
            '   エラーケース
            '------------------------------------------------
            If bln_Get = True Then
                ' Another user registered the code after it was checked, so the insert is refused.
                MsgBox("すでに登録されています。" & vbCrLf & vbCrLf & "メンテナンス中に他で登録されたと思われます。", , "警告")
                bln_Ans = False
                GoTo Sec_sub実行処理
            End If

            bln_Ans = fnc新規登録処理()

        Else
            '------------------------------------------------
            '   エラーケース
            '------------------------------------------------
            If bln_Get = False Then
                ' The record disappeared after it was loaded, so neither the change nor the delete
                ' runs.
                MsgBox("まだ登録されていません。" & vbCrLf & vbCrLf & "メンテナンス中に他で削除されたと思われます。", , "警告")
                bln_Ans = False
                GoTo Sec_sub実行処理

            ElseIf mint処理区分 = 変更 Then
                bln_Ans = fnc変更処理()

            Else
                bln_Ans = fnc削除処理()

            End If

        End If

Sec_sub実行処理:

        ' mintMaker is still set at this point, because sub画面初期化 clears it only afterwards.
        If bln_Ans = True Then

            If mint処理区分 = 新規 Then
                CntFP.mcntFPstrMsg = "メーカ番号 : " & mintMaker & " を新規登録しました。"
            ElseIf mint処理区分 = 変更 Then
                CntFP.mcntFPstrMsg = "メーカ番号 : " & mintMaker & " を変更登録しました。"
            ElseIf mint処理区分 = 削除 Then
                CntFP.mcntFPstrMsg = "メーカ番号 : " & mintMaker & " を削除しました。"
            End If
            CntFP.cntsubFP_Disp(5)
        Else
            MsgBox("メーカ番号 : " & mintMaker & " の登録(削除)に失敗しました。")
        End If
        '------------------------------------------------
        '   終了処理
        '------------------------------------------------
        Call sub画面初期化()

    End Sub


    ''' <summary>
    ''' Clears every field in gobjMaker, then sets the key, the terminal number and the program ID.
    ''' A field is copied only when it is visible, so a hidden field keeps its cleared value. Val("
    ''' ") gives 0 and Val("123") gives 123.
    ''' </summary>
    Private Function fnc新規登録処理() As Boolean

        Call gobjMaker.subメーカ_Clear_All()

        gobjMaker.mlngTANTO = glngIni担当者


        '------------------------------------------------
        'メーカ情報
        '------------------------------------------------
        With gobjMaker.mudtMAKER(0)
            .mintKAISYA = gintIni会社
            .mintCD = mintMaker

            '項目　０＝なし
            If mbln有効(3) = True Then
                .mstrNM = Trim(txt漢字.Text)
            End If
            If mbln有効(4) = True Then
                .mstrKANA = Trim(txt仮名.Text)
            End If
            If mbln有効(5) = True Then
                .mintOYACD = Val(txtOYACD.Text)
            End If
            .mintTNMTNO = gintIni端末
            .mstrPGMID = gstrPGMID
        End With

        fnc新規登録処理 = gobjMaker.fncメーカ_新規()
    End Function

    ''' <summary>
    ''' There is no clear here. Record 0 still holds the values loaded before the update, the key is
    ''' set again, and all three fields are written whether they are shown or not.
    ''' </summary>
    Private Function fnc変更処理() As Boolean

        gobjMaker.mlngTANTO = glngIni担当者

        '------------------------------------------------
        'メーカ情報
        '------------------------------------------------
        With gobjMaker.mudtMAKER(0)
            .mintKAISYA = gintIni会社
            .mintCD = mintMaker

            .mstrNM = Trim(txt漢字.Text)
            .mstrKANA = Trim(txt仮名.Text)
            .mintOYACD = Val(txtOYACD.Text)
            .mintTNMTNO = gintIni端末
            .mstrPGMID = gstrPGMID
        End With

        fnc変更処理 = gobjMaker.fncメーカ_変更()
    End Function

    ''' <summary>
    ''' A delete needs only the company and code keys, so the record is cleared and just those two
    ''' are set.
    ''' </summary>
    Private Function fnc削除処理() As Boolean

        gobjMaker.mlngTANTO = glngIni担当者
        Call gobjMaker.subメーカ_Clear_All()
        '------------------------------------------------
        'メーカ情報
        '------------------------------------------------
        With gobjMaker.mudtMAKER(0)
            .mintKAISYA = gintIni会社
            .mintCD = mintMaker
        End With

        'マスター　更新処理
        fnc削除処理 = gobjMaker.fncメーカ_削除()

    End Function


    ''' <summary>
    ''' With gintSYS_TYPE 1, the copy in the system directory is used if it exists, and otherwise
    ''' the one under the application path. The file is read as Shift_JIS and parsed into
    ''' mudt項目Data. On any exception, including a bad definition string, message 90 is shown if it
    ''' can be found and the reader is closed; the form then keeps the default definitions.
    ''' </summary>
    Private Sub subXml_画面定義_Read()

        With gobjCommDB
            If .gintSYS_TYPE = 1 Then
                mstrXml画面定義_File = .mstrSYSTEM_DIR & mstr画面定義_File
                If System.IO.File.Exists(mstrXml画面定義_File) = False Then
                    mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
                End If
            Else
                mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
            End If

        End With
        Dim sw As StreamReader = Nothing

        Try
            sw = New StreamReader(mstrXml画面定義_File, Shift_JIS)
            mXml画面定義 = serializer.Deserialize(sw)
            sw.Close()

            Call subXml_to_項目Data()

        Catch ex As Exception
            If gobjCommDB.FncGET_MSG(90, 90) = True Then
                MsgBox(gobjCommDB.mstrMsg_1)
            End If

            ' The null-conditional call closes the reader only if it was opened.
            sw?.Close()
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Definition 0 gets mintHome 14 so that Home and F13 open the staff master. The parent-code
    ''' definition is optional; when it is empty, entry 5 keeps level 0 and sub画面項目セット処理 hides that
    ''' field.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        '　配列番号　０　　
        mudt項目Data(0).mintHome = 14   ' mintTANTO_CD

        Dim getXml会社() As String        '会社
        getXml会社 = Split(mXml画面定義.Xml会社, ",")
        Call sub各項目定義変換処理(getXml会社, 1)

        Dim getXmlメーカ() As String      'メーカ
        getXmlメーカ = Split(mXml画面定義.Xmlメーカ, ",")
        Call sub各項目定義変換処理(getXmlメーカ, 2)

        Dim getXml漢字() As String      '漢字
        getXml漢字 = Split(mXml画面定義.Xml漢字, ",")
        Call sub各項目定義変換処理(getXml漢字, 3)

        Dim getXml仮名() As String      '仮名
        getXml仮名 = Split(mXml画面定義.Xml仮名, ",")
        Call sub各項目定義変換処理(getXml仮名, 4)

        If mXml画面定義.Xml親CD = vbNullString Then

        Else
            Dim getXml親CD() As String      '親CD
            getXml親CD = Split(mXml画面定義.Xml親CD, ",")
            Call sub各項目定義変換処理(getXml親CD, 5)
        End If


    End Sub
    ''' <summary>
    ''' Maps the 14 values in a fixed order, converting numbers implicitly under Option Strict Off.
    ''' Fewer than 14 values, or text where a number is expected, raises an exception that the Try
    ''' in subXml_画面定義_Read catches.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With mudt項目Data(intI)
            .mstrName = strData(0)
            .mintLevel = strData(1)
            .mintTag = strData(2)
            .mintLine = strData(3)
            .mintPos1 = strData(4)
            .mintPos2 = strData(5)
            .mintPos3 = strData(6)
            .mintPos4 = strData(7)
            .mintIndex = strData(8)
            .mintTabStop = strData(9)
            .mintHome = strData(10)
            .mstrNewSet = strData(11)
            .mstrMemo1 = strData(12)
            .mstrMemo2 = strData(13)
        End With

    End Sub
    Private Sub subTextBox_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Selects the whole text on each click, so typing replaces the value.
        Call CType(sender, TextBox).SelectAll()
    End Sub

End Class
