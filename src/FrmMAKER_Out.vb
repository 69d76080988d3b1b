Imports System.IO

Namespace FrmMAKER_Out
    ''' <summary>
    ''' メーカ一覧：会社 mintInKaisya のメーカを条件のコード範囲で一覧する。列は mblnIn有効 の項目で見出しは
    ''' mudtItemNM。出力は一覧を Shift_JIS の CSV で CSV 出力フォルダへ書く。mbln選択 なら選んだコードを返す。
    ''' </summary>
    Public Class mFrmMAKER_OUT
        Inherits FrmMs_Get

        Public mintInMode As Integer
        ''' <summary>
        ''' Indexed by item number, as mstr列 and mudtItemNM are; fnc列 reads only 1 up to the last
        ''' index of mstr列, which is 5.
        ''' </summary>
        Public mblnIn有効(50) As Boolean
        Public mudtItemNM() As String = {"", "会社", "メーカ", "漢字", "仮名", "親CD"}
        Public mbln選択 As Boolean

        '項目番号順の maker の列
        Private Shared ReadOnly mstr列() As String = {"", "kaisya", "cd", "nm", "kana", "oyacd"}

        Private WithEvents btn出力 As New Button With {.Text = "出力"}
        Private lblMsg As New Label With {.Dock = DockStyle.Bottom}

        Public Sub New()
            Text = "メーカ一覧"
            Width = 800
            pnl条件.Controls.Add(btn出力)
            Controls.Add(lblMsg)
        End Sub

        ''' <summary>
        ''' Builds the column table from the enabled items in item-number order. For example, with
        ''' items 1 and 3 enabled the result is {{"kaisya","会社"},{"nm","漢字"}}. It also hides the 出力
        ''' button while the form is used for picking a code.
        ''' </summary>
        Protected Overrides Function fnc列() As String(,)
            Dim lst As New List(Of Integer)
            For i As Integer = 1 To UBound(mstr列)
                If mblnIn有効(i) Then lst.Add(i)
            Next
            Dim str列(lst.Count - 1, 1) As String
            For j As Integer = 0 To lst.Count - 1
                str列(j, 0) = mstr列(lst(j))
                str列(j, 1) = mudtItemNM(lst(j))
            Next
            btn出力.Visible = Not mbln選択
            Return str列
        End Function

        ''' <summary>
        ''' Double-click or Enter closes the form with a code only in picking mode; otherwise the
        ''' list can only be viewed.
        ''' </summary>
        Protected Overrides Sub sub選択()
            If mbln選択 Then MyBase.sub選択()
        End Sub

        '一覧を CSV 出力フォルダ（前回のフォルダ、無ければ設定のフォルダ）へ書き、使ったフォルダを残す
        Private Sub btn出力_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn出力.Click
            ' The previous folder wins over the configured one, and either is combined under
            ' gstrAPL_PATH, so a relative setting such as "CSV" lands under the application
            ' folder.
            Dim strPath As String = If(gstrIniCSV_WRITE_PATHLast <> "", gstrIniCSV_WRITE_PATHLast, gstrIniCSV_WRITE_PATH)
            Dim strFile As String = Path.Combine(gstrAPL_PATH, strPath, "メーカマスタ.csv")
            ' Creates the folder when it is missing, so the first export does not fail on a fresh
            ' setup.
            Directory.CreateDirectory(Path.GetDirectoryName(strFile))
            Using sw As New StreamWriter(strFile, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
                ' The heading row comes from the visible column headings and each data row from
                ' the item's subitems, so the CSV has exactly the columns that fnc列 chose.
                sw.WriteLine(String.Join(",", From col As ColumnHeader In lvw一覧.Columns Select fncCSV(col.Text)))
                For Each itm As ListViewItem In lvw一覧.Items
                    sw.WriteLine(String.Join(",", From itmSub As ListViewItem.ListViewSubItem In itm.SubItems Select fncCSV(itmSub.Text)))
                Next
            End Using
            ' Runs only after the file was written completely; an exception while writing leaves
            ' the remembered folder as it was.
            gstrIniCSV_WRITE_PATHLast = strPath
            lblMsg.Text = strFile & " に出力しました。"
        End Sub

        ''' <summary>
        ''' Every field is quoted and inner quotes are doubled, so a"b is written as "a""b".
        ''' </summary>
        Private Function fncCSV(ByVal strValue As String) As String
            Return """" & strValue.Replace("""", """""") & """"
        End Function

    End Class
End Namespace
