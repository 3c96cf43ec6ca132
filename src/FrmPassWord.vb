''' <summary>
''' The supervisor password prompt: one number box; Enter or OK takes the number. mintPassWord
''' holds it, or -1, which matches no password, when the prompt is closed without one.
''' </summary>
Public Class FrmPassWord
    Inherits Form

    Public mintPassWord As Integer = -1

    Friend WithEvents txtPassWord As New NnsTextBox.NnsTextBox
    Friend WithEvents btnOK As New Button

    Public Sub New()
        Me.Text = "パスワード"
        Me.ClientSize = New Size(240, 80)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        txtPassWord.SetBounds(20, 20, 120, 20)
        txtPassWord.PasswordChar = "*"c
        btnOK.SetBounds(150, 18, 70, 24)
        btnOK.Text = "OK"
        Me.Controls.Add(txtPassWord)
        Me.Controls.Add(btnOK)
        Me.AcceptButton = btnOK
    End Sub

    Private Sub FrmPassWord_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            mintPassWord = -1
            txtPassWord.Text = ""
            txtPassWord.Focus()
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim intPassWord As Integer
        If Integer.TryParse(txtPassWord.Text, intPassWord) Then mintPassWord = intPassWord
        Me.Close()
    End Sub
End Class
