''' <summary>
''' メーカマスタ（maker）
''' </summary>
Public Class clsMAKER

    ''' <summary>
    ''' One maker row. mintTNMTNO, mstrPGMID and the class's mlngTANTO are written on insert and
    ''' update but are not read back by fncメーカ_get.
    ''' </summary>
    Public Structure MAKER
        Dim mintKAISYA As Integer
        Dim mintCD As Integer
        Dim mstrNM As String
        Dim mstrKANA As String
        Dim mintOYACD As Integer
        Dim mintTNMTNO As Integer       '端末
        Dim mstrPGMID As String
    End Structure

    Public mcnnMate As NpgsqlConnection
    Public mobjcommDB As clsCommDB
    Public mbln有効() As Boolean
    ''' <summary>
    ''' Every method works on element 0 only, and its mintKAISYA and mintCD form the key for reads
    ''' and writes.
    ''' </summary>
    Public mudtMAKER(0) As MAKER
    Public mlngTANTO As Long

    ''' <summary>mudtMAKER(0) の会社・コードで読み、名称・仮名・親CD をセットする。無ければ False。</summary>
    Public Function fncメーカ_get() As Boolean
        ' With on an array element edits the stored structure in place, so the read values stay in
        ' mudtMAKER(0).
        With mudtMAKER(0)
            Using cmd As NpgsqlCommand = fncCommand("SELECT nm, kana, oyacd FROM maker WHERE kaisya = @kaisya AND cd = @cd"),
                  dr As NpgsqlDataReader = cmd.ExecuteReader()
                ' When no row is found, the name, kana and 親CD keep their earlier values.
                If Not dr.Read() Then Return False
                .mstrNM = dr("nm")
                .mstrKANA = dr("kana")
                .mintOYACD = dr("oyacd")
            End Using
        End With
        Return True
    End Function

    Public Sub subメーカ_Clear_All()
        ' Resets to one blank record, which also clears the key.
        ReDim mudtMAKER(0)
    End Sub

    Public Function fncメーカ_新規() As Boolean
        ' True means exactly one row was inserted.
        Return fncExecute("INSERT INTO maker (kaisya, cd, nm, kana, oyacd, tanto, tnmtno, pgmid) " &
                          "VALUES (@kaisya, @cd, @nm, @kana, @oyacd, @tanto, @tnmtno, @pgmid)")
    End Function

    Public Function fncメーカ_変更() As Boolean
        ' Gives False when no row matches, for example after the row was deleted elsewhere; upd
        ' takes the database server's time.
        Return fncExecute("UPDATE maker SET nm = @nm, kana = @kana, oyacd = @oyacd, tanto = @tanto, tnmtno = @tnmtno, " &
                          "pgmid = @pgmid, upd = now() WHERE kaisya = @kaisya AND cd = @cd")
    End Function

    Public Function fncメーカ_削除() As Boolean
        Return fncExecute("DELETE FROM maker WHERE kaisya = @kaisya AND cd = @cd")
    End Function

    ''' <summary>
    ''' The same set of value parameters is added for every statement, including DELETE, which uses
    ''' only the key. Nothing strings are sent as empty text.
    ''' </summary>
    Private Function fncExecute(ByVal strSQL As String) As Boolean
        Using cmd As NpgsqlCommand = fncCommand(strSQL)
            With mudtMAKER(0)
                cmd.Parameters.AddWithValue("nm", If(.mstrNM, ""))
                cmd.Parameters.AddWithValue("kana", If(.mstrKANA, ""))
                cmd.Parameters.AddWithValue("oyacd", .mintOYACD)
                cmd.Parameters.AddWithValue("tanto", mlngTANTO)
                cmd.Parameters.AddWithValue("tnmtno", .mintTNMTNO)
                cmd.Parameters.AddWithValue("pgmid", If(.mstrPGMID, ""))
            End With
            Return cmd.ExecuteNonQuery() = 1
        End Using
    End Function

    ''' <summary>
    ''' Key values are taken from mudtMAKER(0) when the command is built, and the caller disposes
    ''' the command.
    ''' </summary>
    Private Function fncCommand(ByVal strSQL As String) As NpgsqlCommand
        fncCommand = New NpgsqlCommand(strSQL, mcnnMate)
        fncCommand.Parameters.AddWithValue("kaisya", mudtMAKER(0).mintKAISYA)
        fncCommand.Parameters.AddWithValue("cd", mudtMAKER(0).mintCD)
    End Function

End Class
