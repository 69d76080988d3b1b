Imports System.Reflection

''' <summary>
''' Opens mFrmH1209MT with the objects that Sub Main creates (subObject作成), presses its keys as KeyDown does, and
''' answers each modal dialog (message box, list, password, settings) from mqueAnswer (else OK).
''' </summary>
Public MustInherit Class ScreenTest
    Implements IDisposable

    ''' <summary>
    ''' Shared, so every test class reads and writes the same settings file in the INI folder under
    ''' the startup path.
    ''' </summary>
    Protected Shared ReadOnly mstrIni As String = Path.Combine(Application.StartupPath, "INI", "初期設定.xml")
    ''' <summary>
    ''' Read when the test object is built, before any test edits the file, so Dispose can write the
    ''' original back even when a test changes the file before subStart.
    ''' </summary>
    Private ReadOnly mstrIniSave As String = File.ReadAllText(mstrIni)
    Protected frm As mFrmH1209MT
    Protected mlstDialog As New List(Of String)                 '開いたダイアログの見出し
    ''' <summary>
    ''' Consumed first in, first out: one action for each modal dialog, in the order the dialogs
    ''' appear.
    ''' </summary>
    Protected mqueAnswer As New Queue(Of Action(Of Form))
    Private WithEvents tmrDialog As Timer

    ''' <summary>
    ''' The timer starts before the form is created and shown, so a dialog opened while the form
    ''' loads is answered; the DELETE clears codes 9000 and up that subMaker inserts.
    ''' </summary>
    Protected Sub subStart()
        subObject作成()
        tmrDialog = New Timer With {.Interval = 100}
        tmrDialog.Start()
        frm = New mFrmH1209MT
        frm.Show()
        Application.DoEvents()
        fncSQL("DELETE FROM maker WHERE cd >= 9000")
    End Sub

    ''' <summary>
    ''' A modal dialog runs its own message loop, so Tick still fires while it is open; stopping the
    ''' timer keeps a nested tick from answering the same dialog twice, and setting DialogResult
    ''' closes it.
    ''' </summary>
    Private Sub tmrDialog_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrDialog.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible Then
                tmrDialog.Stop()
                mlstDialog.Add(f.Text)
                If mqueAnswer.Count > 0 Then mqueAnswer.Dequeue()(f) Else f.DialogResult = DialogResult.OK
                tmrDialog.Start()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Selects only the item whose Tag equals the code, then calls the non-public sub選択 through
    ''' reflection; First throws if the dialog has no ListView.
    ''' </summary>
    Protected Function fncPick(ByVal lngCD As Long) As Action(Of Form)
        Return Sub(f)
                   For Each itm As ListViewItem In f.Controls.OfType(Of ListView)().First().Items
                       itm.Selected = (CLng(itm.Tag) = lngCD)
                   Next
                   GetType(FrmMs_Get).GetMethod("sub選択", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
               End Sub
    End Function

    Protected Function fncAnswer(ByVal res As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = res
    End Function

    ''' <summary>
    ''' Find searches nested containers too; index 0 throws when no control has that name.
    ''' </summary>
    Protected Function txt(ByVal strName As String) As NnsTextBox.NnsTextBox
        Return frm.Controls.Find(strName, True)(0)
    End Function

    '項目に入力して Enter（NnsNextFocus と同じく次の項目へ）
    Protected Sub sub入力(ByVal strName As String, ByVal strText As String)
        txt(strName).Focus()
        txt(strName).Text = strText
        frm.SelectNextControl(txt(strName), True, True, True, True)
        Application.DoEvents()
    End Sub

    'F1～F12。blnShift で二段目（F13～F24）
    Protected Sub subKey(ByVal intKey As Integer, Optional ByVal blnShift As Boolean = False)
        If blnShift Then frm.CntFP.cntsubFP_Disp(2)
        frm.CntFP.cntFkey_Down_Chk(intKey)
        If blnShift And Not frm.IsDisposed Then frm.CntFP.cntsubFP_Disp(1)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Parameters are named p0, p1 and so on in argument order; with no arguments UBound is -1 and
    ''' the loop is skipped; the shared connection exists only after subStart.
    ''' </summary>
    Protected Function fncSQL(ByVal strSQL As String, ParamArray objValue() As Object) As Object
        Using cmd As New Npgsql.NpgsqlCommand(strSQL, gobjCommDB.mcnnMate)
            For i As Integer = 0 To UBound(objValue)
                cmd.Parameters.AddWithValue("p" & i, objValue(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Protected Sub subMaker(ByVal intCD As Integer, ByVal strNM As String)
        fncSQL("INSERT INTO maker (kaisya, cd, nm) VALUES (1, @p0, @p1)", intCD, strNM)
    End Sub

    '他の端末が同じコードを削除し、0.5 秒後に確定する
    Protected Sub subOtherDelete(ByVal intCD As Integer)
        Dim cnn As New Npgsql.NpgsqlConnection(gobjCommDB.Xml初期設定.Xmlオラクル)
        cnn.Open()
        Dim tx As Npgsql.NpgsqlTransaction = cnn.BeginTransaction()
        Dim cmd As New Npgsql.NpgsqlCommand("DELETE FROM maker WHERE kaisya = 1 AND cd = @cd", cnn, tx)
        cmd.Parameters.AddWithValue("cd", intCD)
        cmd.ExecuteNonQuery()
        Threading.Tasks.Task.Delay(500).ContinueWith(Sub(t)
                                                         tx.Commit()
                                                         cnn.Dispose()
                                                     End Sub)
    End Sub

    ''' <summary>
    ''' Writing back the saved text keeps settings changed by one test, through the dialog, F1 or a
    ''' direct edit, out of the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If tmrDialog IsNot Nothing Then tmrDialog.Dispose()
        If frm IsNot Nothing AndAlso Not frm.IsDisposed Then frm.Close()
        File.WriteAllText(mstrIni, mstrIniSave)
    End Sub

End Class
