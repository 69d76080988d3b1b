''' <summary>
''' マスタ検索：マスタ mintInMaster（9 メーカ、14 担当者）の会社 mintInKaisya のコードと名称を、
''' フラグの立った条件のコード範囲で一覧し、選んだコードを mlngOutCD に返す。
''' </summary>
Public Class FrmMs_Get
    Inherits Form

    ''' <summary>
    ''' When left as Nothing, sub一覧 falls back to gobjCommDB.mcnnMate.
    ''' </summary>
    Public mcnnMate As NpgsqlConnection
    Public mobjCmn As clsCommDB

    ''' <summary>
    ''' Each condition pair is read again every time the form becomes visible, so callers set these
    ''' before showing it.
    ''' </summary>
    Public mblnInCond1_Flag As Boolean
    Public mstrInCond1_Name As String
    Public mlngInCond1_From As Long
    Public mlngInCond1_To As Long
    Public mblnInCond2_Flag As Boolean
    Public mstrInCond2_Name As String
    Public mlngInCond2_From As Long
    Public mlngInCond2_To As Long
    Public mintInMaster As Integer
    Public mintInKaisya As Integer

    ''' <summary>
    ''' Reset to False on every show, so closing with Escape or the window button reports that
    ''' nothing was picked.
    ''' </summary>
    Public mblnOutFlag As Boolean       'True = 選択あり
    Public mlngOutCD As Long

    Protected WithEvents lvw一覧 As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True,
                                                       .MultiSelect = False, .HideSelection = False}
    Protected pnl条件 As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 60}
    Protected WithEvents btn検索 As New Button With {.Text = "検索"}
    ''' <summary>
    ''' These arrays are used at indexes 1 and 2 only, one per condition.
    ''' </summary>
    Private lbl条件(2) As Label
    Private txtFrom(2) As TextBox
    Private txtTo(2) As TextBox
    Private lblから(2) As Label
    Private mblnCond(2) As Boolean

    Public Sub New()
        Text = "検索"
        Size = New Size(520, 460)
        StartPosition = FormStartPosition.CenterParent
        ' Lets the form's KeyDown see Enter and Escape before the focused control handles them.
        KeyPreview = True
        For i As Integer = 1 To 2
            lbl条件(i) = New Label With {.AutoSize = True}
            txtFrom(i) = New TextBox With {.Width = 90}
            txtTo(i) = New TextBox With {.Width = 90}
            lblから(i) = New Label With {.Text = "～", .AutoSize = True}
            pnl条件.Controls.AddRange({lbl条件(i), txtFrom(i), lblから(i), txtTo(i)})
            ' The flow break puts each condition on its own row.
            pnl条件.SetFlowBreak(txtTo(i), True)
        Next
        pnl条件.Controls.Add(btn検索)
        ' The Fill list is added before the Top panel so that the panel keeps its strip and the
        ' list takes the remaining area.
        Controls.Add(lvw一覧)
        Controls.Add(pnl条件)
    End Sub

    '表示のたびに条件をセットして一覧を読む
    Private Sub FrmMs_Get_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' VisibleChanged also fires on hide, and that case must not reload the list.
        If Not Visible Then Exit Sub
        mblnOutFlag = False
        subCond_Set(1, mblnInCond1_Flag, mstrInCond1_Name, mlngInCond1_From, mlngInCond1_To)
        subCond_Set(2, mblnInCond2_Flag, mstrInCond2_Name, mlngInCond2_From, mlngInCond2_To)
        sub一覧()
        lvw一覧.Focus()
    End Sub

    ''' <summary>
    ''' The range is written into the boxes even when the condition is off; only visibility and
    ''' mblnCond depend on the flag.
    ''' </summary>
    Private Sub subCond_Set(ByVal i As Integer, ByVal blnFlag As Boolean, ByVal strName As String, ByVal lngFrom As Long, ByVal lngTo As Long)
        mblnCond(i) = blnFlag
        lbl条件(i).Text = strName
        txtFrom(i).Text = lngFrom
        txtTo(i).Text = lngTo
        For Each con As Control In {lbl条件(i), txtFrom(i), lblから(i), txtTo(i)}
            con.Visible = blnFlag
        Next
    End Sub

    '一覧に出す列（SQL の列）と見出し。列 cd は選択用に各行の Tag にも入る
    Protected Overridable Function fnc列() As String(,)
        Return {{"cd", "コード"}, {"nm", "名称"}}
    End Function

    Protected Sub sub一覧()
        Dim str列(,) As String = fnc列()
        ' Clear also drops the columns, so they are rebuilt on every call.
        lvw一覧.Clear()
        Dim strSQL As String = "SELECT cd"
        For i As Integer = 0 To str列.GetUpperBound(0)
            lvw一覧.Columns.Add(str列(i, 1), 120)
            strSQL &= ", " & str列(i, 0)
        Next
        strSQL &= If(mintInMaster = 14, " FROM tanto", " FROM maker") & " WHERE kaisya = @kaisya"
        For i As Integer = 1 To 2
            If mblnCond(i) Then
                ' BETWEEN includes both ends, so a range of 100 to 200 keeps codes 100 and 200.
                strSQL &= String.Format(" AND cd BETWEEN @from{0} AND @to{0}", i)
            End If
        Next
        Using cmd As New NpgsqlCommand(strSQL & " ORDER BY cd", If(mcnnMate, gobjCommDB.mcnnMate))
            cmd.Parameters.AddWithValue("kaisya", mintInKaisya)
            For i As Integer = 1 To 2
                ' Parameters for both conditions are always sent; Val turns text that is empty or
                ' starts with no digits into 0, and "12abc" into 12.
                cmd.Parameters.AddWithValue("from" & i, CLng(Val(txtFrom(i).Text)))
                cmd.Parameters.AddWithValue("to" & i, CLng(Val(txtTo(i).Text)))
            Next
            Using dr As NpgsqlDataReader = cmd.ExecuteReader()
                While dr.Read()
                    Dim itm As New ListViewItem(dr(1).ToString) With {.Tag = dr("cd")}
                    For i As Integer = 2 To dr.FieldCount - 1
                        itm.SubItems.Add(dr(i).ToString)
                    Next
                    lvw一覧.Items.Add(itm)
                End While
            End Using
        End Using
        ' Preselecting the first row lets Enter pick at once.
        If lvw一覧.Items.Count > 0 Then lvw一覧.Items(0).Selected = True
    End Sub

    Private Sub btn検索_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn検索.Click
        sub一覧()
    End Sub

    Protected Overridable Sub sub選択()
        If lvw一覧.SelectedItems.Count = 0 Then Exit Sub
        mblnOutFlag = True
        mlngOutCD = lvw一覧.SelectedItems(0).Tag
        Close()
    End Sub

    Private Sub lvw一覧_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvw一覧.DoubleClick
        sub選択()
    End Sub

    Private Sub FrmMs_Get_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Enter picks only while the list has focus, so Enter in a range box does not close the
        ' form.
        If e.KeyCode = Keys.Enter And lvw一覧.Focused Then
            sub選択()
        ElseIf e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

End Class
