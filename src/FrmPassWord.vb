''' <summary>
''' パスワード入力：入力された数値を mintPassWord に返す。
''' </summary>
Public Class FrmPassWord
    Inherits Form

    Public mintPassWord As Integer

    Private txtPassWord As New TextBox With {.PasswordChar = "*"c, .MaxLength = 9, .Location = New Point(20, 40), .Width = 200}
    Private WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(230, 38), .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "パスワード"
        ClientSize = New Size(320, 90)
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange({New Label With {.Text = "パスワードを入力してください", .Location = New Point(20, 14), .AutoSize = True},
                           txtPassWord, btnOK})
        AcceptButton = btnOK
    End Sub

    ''' <summary>
    ''' The box is emptied each time the form appears. On hide, Val converts the text: empty text
    ''' gives 0, and MaxLength 9 keeps any digits within Integer range.
    ''' </summary>
    Private Sub FrmPassWord_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Visible Then
            txtPassWord.Text = ""
        Else
            mintPassWord = Val(txtPassWord.Text)
        End If
    End Sub

End Class
