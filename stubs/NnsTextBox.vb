' Stand-in for the maker's NnsTextBox control library: a TextBox with only the members that
' H1209MT calls.
Namespace NnsTextBox
    Public Class NnsTextBox
        Inherits TextBox

        Public Enum CHAR_MODE
            Empty
        End Enum

        Public Enum USE_MODE
            ZENKAKU
            NUMER
        End Enum

        '入力エラー中のテキストボックスがあれば True
        Public Shared NnsErrValueSh As Boolean

        '入力された仮名を読み（カタカナ）として渡す
        Public Event NnsFurigana(ByVal strFurigana As String)

        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsFormat As String = ""
        Public Property NnsMaxByte As Integer
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMode As USE_MODE
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean

        Private Shared ReadOnly Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If e.KeyChar = vbCr Then
                If NnsNextFocus Then FindForm().SelectNextControl(Me, True, True, True, True)
                e.Handled = True
            ElseIf Not Char.IsControl(e.KeyChar) Then
                If NnsMode = USE_MODE.NUMER Then
                    e.Handled = Not Char.IsDigit(e.KeyChar)
                Else
                    e.KeyChar = StrConv(e.KeyChar, VbStrConv.Wide)
                End If
                Dim strNew As String = Text.Remove(SelectionStart, SelectionLength) & e.KeyChar
                If NnsMaxByte > 0 AndAlso Shift_JIS.GetByteCount(strNew) > NnsMaxByte Then e.Handled = True
                If Not e.Handled AndAlso e.KeyChar >= "ぁ"c AndAlso e.KeyChar <= "ヺ"c Then
                    RaiseEvent NnsFurigana(StrConv(e.KeyChar, VbStrConv.Katakana))
                End If
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            If NnsSelAll Then SelectAll()
        End Sub

        '範囲外の数値で抜けるとメッセージを出し、エラー値とする
        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            If NnsExitCheck AndAlso NnsMode = USE_MODE.NUMER Then
                NnsErrValue = IsNumeric(Text) AndAlso (CDec(Text) < NnsMinValue Or CDec(Text) > NnsMaxValue)
                NnsErrValueSh = NnsErrValue
                If NnsErrValue AndAlso NnsMsg <> "" Then MsgBox(NnsMsg)
            End If
            MyBase.OnLostFocus(e)
        End Sub
    End Class
End Namespace
