''' <summary>
''' 担当者マスタ（tanto）
''' </summary>
Public Class clsTANTO

    Public mcnnMate As NpgsqlConnection
    Public mobjcommDB As clsCommDB

    Public mintKAISYA As Integer
    Public mlngCD As Long
    Public mstrTANTO_Name As String
    Public mintLevel As Integer
    Public mintPassWord As Integer

    ''' <summary>会社・担当者コードで担当者を読み、名前・レベル・パスワードをセットする。無ければ False。</summary>
    Public Function fncTANTO_Check() As Boolean
        ' mintKAISYA and mlngCD must be set first. When no row is found the result is False and
        ' the name, level and password keep their earlier values.
        Using cmd As New NpgsqlCommand("SELECT nm, level, password FROM tanto WHERE kaisya = @kaisya AND cd = @cd", mcnnMate)
            cmd.Parameters.AddWithValue("kaisya", mintKAISYA)
            cmd.Parameters.AddWithValue("cd", mlngCD)
            Using dr As NpgsqlDataReader = cmd.ExecuteReader()
                If Not dr.Read() Then Return False
                mstrTANTO_Name = dr("nm")
                mintLevel = dr("level")
                mintPassWord = dr("password")
            End Using
        End Using
        Return True
    End Function

End Class
