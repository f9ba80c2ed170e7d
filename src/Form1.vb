''' <summary>
''' Copies the database path, drug code, drug name and period from its controls into public fields,
''' then disables itself and shows the default Form2 instance, which opens with those values.
''' </summary>
Public Class Form1

    Public dir_mdb As String                 'データベースファイル
    Public kikin_code As String              '医薬品コード(knpplus)
    Public yak_name As String                '医薬品名
    Public kikan_hajime As String            '期間開始日(yyyy/MM/dd)
    Public kikan_owari As String             '期間終了日(yyyy/MM/dd)

    '患者一覧へ次画面( Form2 )を開く
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        dir_mdb = Me.TextBox1.Text
        kikin_code = Me.TextBox2.Text
        yak_name = Me.TextBox3.Text
        ' The picker's displayed text is kept, not its Value, so the string's shape follows the
        ' picker's format setting.
        kikan_hajime = Me.DateTimePicker1.Text
        kikan_owari = Me.DateTimePicker2.Text
        ' Form1 stays disabled while Form2 is open; in the tests, Form2's Button1 enables it
        ' again.
        Me.Enabled = False
        Form2.Show()
    End Sub
End Class
