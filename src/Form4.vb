''' <summary>
''' Closing this form, by its button or any other way, enables the default Form2 instance again;
''' Form2 is disabled while this form is shown.
''' </summary>
Public Class Form4
    '閉じる
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    '画面閉じる時の処理
    Private Sub Form4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Form2.Enabled = True
    End Sub
End Class
