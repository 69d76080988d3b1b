' Stand-in for the maker's cntFkeyPanel control library: the function-key row with only the
' members that H1209MT calls.
Namespace cntFkeyPanel
    Public Class cntFkeyPanel
        Inherits Panel

        Public mcntFPintF_FUNC(24) As Boolean    'ボタン有効
        Public mcntFPstrL_NAME(24) As String     'キー名
        Public mcntFPstrB_NAME(24) As String     'ボタン名
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""

        Public Event cntFkey_Down(ByVal e As Integer)
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        Private mbtnKey(12) As Button
        Private mlblMsg As New Label
        Private mintOffset As Integer     '0 = F1～F12, 12 = F13～F24

        Public Sub mcntFP_Init()
            Controls.Clear()
            mlblMsg = New Label With {.Dock = DockStyle.Top, .Height = 30, .TextAlign = ContentAlignment.MiddleCenter,
                                      .Font = New Font(Font.FontFamily, 14, FontStyle.Bold), .ForeColor = Color.Blue}
            Controls.Add(mlblMsg)
            Dim intW As Integer = Width \ 12
            For i As Integer = 1 To 12
                mbtnKey(i) = New Button With {.Tag = i, .Left = (i - 1) * intW, .Top = 32, .Width = intW - 2, .Height = 54}
                AddHandler mbtnKey(i).Click, AddressOf subKey_Click
                AddHandler mbtnKey(i).MouseEnter, Sub(s, ev) RaiseEvent cntFkey_Mouse(True, s.Tag + mintOffset)
                AddHandler mbtnKey(i).MouseLeave, Sub(s, ev) RaiseEvent cntFkey_Mouse(False, s.Tag + mintOffset)
                Controls.Add(mbtnKey(i))
            Next
        End Sub

        '1 = F1～F12, 2 = F13～F24, 5 = メッセージ
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            If intMode = 5 Then
                mlblMsg.Text = mcntFPstrMsg
                Exit Sub
            End If
            mintOffset = If(intMode = 2, 12, 0)
            For i As Integer = 1 To 12
                Dim n As Integer = i + mintOffset
                With mbtnKey(i)
                    .Text = mcntFPstrL_NAME(n) & vbCrLf & mcntFPstrB_NAME(n)
                    .Enabled = mcntFPintF_FUNC(n) And mcntFPstrB_NAME(n) <> ""
                    .BackColor = If(mcntFPcolBColor(n).IsEmpty, SystemColors.Control, mcntFPcolBColor(n))
                    .ForeColor = If(mcntFPcolFColor(n).IsEmpty, SystemColors.ControlText, mcntFPcolFColor(n))
                End With
            Next
        End Sub

        Public Sub cntsubFP_Focus(ByVal intKey As Integer)
            mbtnKey((intKey - 1) Mod 12 + 1).Focus()
        End Sub

        'キー押下：表示中の段のボタンが有効なら cntFkey_Down
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey <= 12 Then intKey += mintOffset
            If mcntFPintF_FUNC(intKey) Then RaiseEvent cntFkey_Down(intKey)
        End Sub

        Private Sub subKey_Click(ByVal sender As Object, ByVal e As EventArgs)
            cntFkey_Down_Chk(sender.Tag)
        End Sub
    End Class
End Namespace
