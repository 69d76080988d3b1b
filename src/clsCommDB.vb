Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' 共通処理：初期設定ファイル（INI フォルダの XML）の読み書き、ＤＢ接続、サーバー日時、メッセージ。
''' </summary>
Public Class clsCommDB

    ''' <summary>
    ''' Every setting is held as text and serialized as an element with the field's name, for
    ''' example &lt;XmlCSV_WRITE_PATHLast&gt;; numbers and flags are converted when they are copied
    ''' to and from the globals.
    ''' </summary>
    Public Structure XmlIni
        Dim Xml会社 As String
        Dim Xml店舗 As String
        Dim Xml名称 As String
        Dim Xml端末 As String
        Dim Xml端末名称 As String
        Dim Xml担当者 As String
        Dim Xml複数起動 As String
        Dim Xmlオラクル As String        'ＤＢ接続文字列
        Dim XmlCSV_READ_PATH As String
        Dim XmlCSV_READ_PATHLast As String
        Dim XmlCSV_READ_Last As String
        Dim XmlCSV_WRITE_PATH As String
        Dim XmlCSV_WRITE_PATHLast As String
        Dim XmlCSV_WRITE_Last As String
        Dim XmlEXCEL_PATH As String
        Dim XmlPDF_PATH As String
        Dim XmlLOG_PATH As String
        Dim XmlLOG As String
        Dim Xml端末Level As String
        Dim Xml担当Level As String
        Dim XmlメンテMode As String
        Dim Xml実行チェック As String
        Dim XmlSuperPassWord As String
        Dim XmlPrintNo As String
        Dim Xml検索 As String
    End Structure

    ''' <summary>
    ''' Must be set before pfc共通開始, which builds the settings path from it.
    ''' </summary>
    Public mstrPATH As String                   'アプリケーションフォルダ
    Public Xml初期設定 As XmlIni
    Public mcnnMate As NpgsqlConnection
    Public mintSYSDATE As Integer               'yyyymmdd
    Public mintSYSDATE_Time As Integer          'hhmmss
    Public gintSYS_TYPE As Integer
    Public mstrSYSTEM_DIR As String = ""
    Public mstrMsg_1 As String = ""

    Private mstrIni_File As String
    ''' <summary>
    ''' The same serializer reads the file in pfc共通開始 and writes it in psb共通終了.
    ''' </summary>
    Private serializer As New XmlSerializer(GetType(XmlIni))

    ''' <summary>初期設定ファイルを読む（Nothing なら INI\初期設定.xml）。読めなければ False。</summary>
    Public Function pfc共通開始(ByVal strIni_File As String) As Boolean
        ' The path is kept for psb共通終了, so saving writes back to the same file; a Nothing argument
        ' selects 初期設定.xml.
        mstrIni_File = mstrPATH & "\INI\" & If(strIni_File, "初期設定.xml")
        Try
            Using sr As New StreamReader(mstrIni_File)
                ' If reading or parsing fails, the exception comes before the assignment, so
                ' Xml初期設定 keeps its previous contents and the caller gets False.
                Xml初期設定 = serializer.Deserialize(sr)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function pfcDBOpen() As Boolean
        Try
            ' The connection string is read from the loaded settings, so pfc共通開始 must succeed
            ' first. Any failure returns False, and mcnnMate may then hold a connection that is
            ' not open.
            mcnnMate = New NpgsqlConnection(Xml初期設定.Xmlオラクル)
            mcnnMate.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Needs an open mcnnMate; database errors are not caught here, and the result is otherwise
    ''' True.
    ''' </summary>
    Public Function pfcGetSysdate() As Boolean
        ' Both values come from the database server's clock in one statement, so date and time
        ' agree. The strings become integers, so "093015" is stored as 93015.
        Using cmd As New NpgsqlCommand("SELECT to_char(now(), 'YYYYMMDD'), to_char(now(), 'HH24MISS')", mcnnMate),
              dr As NpgsqlDataReader = cmd.ExecuteReader()
            dr.Read()
            mintSYSDATE = dr.GetString(0)
            mintSYSDATE_Time = dr.GetString(1)
        End Using
        Return True
    End Function

    ''' <summary>メッセージマスタから mstrMsg_1 を読む。無ければ False。</summary>
    Public Function FncGET_MSG(ByVal intNo1 As Integer, ByVal intNo2 As Integer) As Boolean
        Using cmd As New NpgsqlCommand("SELECT msg FROM message WHERE no1 = @no1 AND no2 = @no2", mcnnMate)
            cmd.Parameters.AddWithValue("no1", intNo1)
            cmd.Parameters.AddWithValue("no2", intNo2)
            Dim objMsg As Object = cmd.ExecuteScalar()
            ' No matching row returns False and leaves the previous text in mstrMsg_1.
            If objMsg Is Nothing Then Return False
            mstrMsg_1 = objMsg
        End Using
        Return True
    End Function

    ''' <summary>初期設定ファイルへ Xml初期設定 を書き戻す。</summary>
    Public Sub psb共通終了()
        ' Overwrites the file named by the last pfc共通開始 call, so that call must come first.
        Using sw As New StreamWriter(mstrIni_File, False)
            serializer.Serialize(sw, Xml初期設定)
        End Using
    End Sub

End Class
