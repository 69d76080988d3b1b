' Stand-in for the maker's cntHaedPanel control library: the screen header with only the
' members that H1209MT calls.
Namespace cntHaedPanel
    Public Class cntHeadPanel
        Inherits Panel

        '0 = 画面名, 1 = PGMID, 2 = Ver, 3～8 = 店舗・端末・担当者の見出しと値, 9 = 担当者名
        Public mcntHP_NAME(9) As String
        Private mlblName(9) As Label

        Public Sub mcntHP_Init()
            Controls.Clear()
            For i As Integer = 0 To 9
                mlblName(i) = New Label With {.AutoSize = True}
                Controls.Add(mlblName(i))
            Next
            mlblName(0).Font = New Font(Font.FontFamily, 20, FontStyle.Bold)
            mlblName(0).Location = New Point(300, 14)
            mlblName(1).Location = New Point(820, 10)
            mlblName(2).Location = New Point(900, 10)
            For i As Integer = 3 To 9
                mlblName(i).Location = New Point(340 + (i - 3) * 90, 70)
            Next
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 9
                mlblName(i).Text = mcntHP_NAME(i)
            Next
        End Sub
    End Class
End Namespace
