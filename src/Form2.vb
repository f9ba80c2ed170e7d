''' <summary>
''' Lists the patients who were dispensed one drug within a date range, using the database path,
''' date range, drug code and drug name held in Form1. The load handler fills DataGridView1 from a
''' query, then copies each row into DataGridView2, adding a computed total amount and a joined
''' address. The user works with DataGridView2: searching by kana name, exporting it to CSV, opening
''' a map for the selected address, or opening Form3 after putting the row's paycode and name in
''' pay_code and knj_name. Form2 disables itself while Form3 or Form4 is shown, and closing it
''' re-enables Form1.
''' </summary>
Public Class Form2

    ''' <summary>
    ''' Set from the selected row just before Form3 is shown.
    ''' </summary>
    Public pay_code As Integer               '選択患者(paycode)
    Public knj_name As String = ""       　  '選択患者名(patknj)

    ''' <summary>
    ''' Search state kept between clicks: the last normalized search text, and the row where the
    ''' next search starts.
    ''' </summary>
    Public kensaku_moji As String = ""       '検索フィールドの値
    Public kensaku_gyou As Integer = 0       '検索開始行番号
    Public documentPath As String          'iniファイルの保存場所
    Public csv_folder As String = ""       'csv出力先
    Public csv_filename As String          'csvファイル名（フルパス）

    ''' <summary>
    ''' The "A" aliases are the ANSI entry points, so these strings are passed as ANSI text.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefValue As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Reads one value into a 255-character buffer of spaces and returns it up to the first null
    ''' character; a missing key returns DefValue. For example, a stored value of C:\out leaves
    ''' "C:\out", a null, then spaces, and 6 characters are returned.
    ''' </summary>
    Function IniFileRead(ByVal SecName As String, ByVal KeyName As String, ByVal DefValue As String, ByVal Filename As String) As String
        Dim Data As String
        Dim Size As Integer
        Dim Ret As String

        Data = Space(255)
        Size = Len(Data)

        Call GetPrivateProfileString(SecName, KeyName, DefValue, Data, Size, Filename)
        Ret = Strings.Left(Data, InStr(Data, Chr(0)) - 1)
        IniFileRead = Ret
    End Function

    ''' <summary>
    ''' Writes one key, replacing any existing value in that section.
    ''' </summary>
    Sub IniFileWrite(ByVal SecName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String)
        Call WritePrivateProfileString(SecName, KeyName, Param, Filename)
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any failure from here on moves on to the next statement, so the form can still open
        ' showing only "NO DATA". A failing query (missing database, missing column) is shown first.
        On Error Resume Next

        ' The ini file sits in an rpp_patret folder under the user's Documents.
        documentPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\rpp_patret\patret.ini"
        csv_folder = IniFileRead("PATRET_csv", "csv_folder", "", documentPath)
        ' With no saved folder, the CSV goes to the Desktop, for example Desktop\patretcsv.csv.
        If Not csv_folder = "" Then
            csv_filename = csv_folder & "\patretcsv.csv"
        ElseIf csv_folder = "" Then
            csv_filename = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\patretcsv.csv"
        End If

        '医薬品使用患者一覧表示
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Form1.dir_mdb)
        Dim cm As OleDb.OleDbCommand
        Dim da As OleDb.OleDbDataAdapter
        Dim dt As New DataTable
        Dim s As Integer
        'コマンドを作る
        cm = cn.CreateCommand()

        'SQL文
        da = New OleDb.OleDbDataAdapter(cm)

        ' Date bounds are inclusive and the third filter matches RPPSTMPHY.knpplus; rows come back
        ' ordered by dispensing day. The column order here sets the indexes used throughout the
        ' form, for example 3 = stmday, 7 = days, 9 = yakunit.
        cm.CommandText = "SELECT RPPSTMBYOIN.paycode, RPPSTMHIST.stmcode, RPPSTMHIST.patcod, RPPSTMHIST.stmday, RPPSTMHIST.patknj, RPPSTMHIST.patank, RPPSTMBYOIN.medname, RPPSTMINFO.days, RPPSTMPHY.heft, RPPSTMPHY.yakunit, PATMAS.pattel, PATMAS.patad1, PATMAS.patad2 FROM PATMAS INNER JOIN ((RPPSTMHIST INNER JOIN RPPSTMBYOIN ON RPPSTMHIST.stmcode = RPPSTMBYOIN.r_stmcode) INNER JOIN (RPPSTMINFO INNER JOIN RPPSTMPHY ON RPPSTMINFO.infocode = RPPSTMPHY.r_infocode) ON RPPSTMBYOIN.paycode = RPPSTMINFO.r_paycode) ON PATMAS.patcod = RPPSTMBYOIN.b_patcod WHERE RPPSTMHIST.stmday >= ? AND RPPSTMHIST.stmday <= ? AND RPPSTMPHY.knpplus = ? ORDER BY RPPSTMHIST.stmday"
        ' OleDb binds ? markers by position, so these three values must be added in the same order
        ' as the markers. Nothing becomes an empty string.
        cm.Parameters.AddWithValue("?", If(Form1.kikan_hajime, ""))
        cm.Parameters.AddWithValue("?", If(Form1.kikan_owari, ""))
        cm.Parameters.AddWithValue("?", If(Form1.kikin_code, ""))

        'SQLによる作成されたレコードをDataTableに入れる
        da.Fill(dt)
        ' Under Resume Next, a failed Fill leaves its error in Err, so it is reported here and
        ' loading goes on with an empty table.
        If Err.Number <> 0 Then
            Windows.Forms.MessageBox.Show("患者一覧を読み込めませんでした。" & vbCrLf & Err.Description)
        End If
        '行数の自動変更
        Me.DataGridView1.DataSource = dt
        Me.DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        dt.Dispose()
        da.Dispose()
        cm.Dispose()
        cn.Dispose()

        ' Indexes follow the SELECT list: 3 stmday, 4 patknj, 6 medname.
        Me.DataGridView1.Columns.Item(3).HeaderText = "調剤日"
        Me.DataGridView1.Columns.Item(4).HeaderText = "患者名"
        Me.DataGridView1.Columns.Item(6).HeaderText = "病院名"

        Me.DataGridView1.Columns.Item(3).Width = 80
        Me.DataGridView1.Columns.Item(4).Width = 110
        Me.DataGridView1.Columns.Item(6).Width = 250

        Me.Label1.Text = Form1.yak_name & " (" & Form1.kikan_hajime & "～" & Form1.kikan_owari & ")"
        ' Centers the label; the division gives a Double that is rounded on assignment to Integer.
        ' A form 800 wide with a 300-wide label gives 250.
        s = (Me.Size.Width - Me.Label1.Width) / 2
        Me.Label1.Location = New System.Drawing.Point(s, 36)

        'DataGridView1からDataGridView2へ表示
        If Me.DataGridView1.RowCount > 0 Then
            ' Add takes a column name then header text, so the integer 1 becomes the name "1". The
            ' next line sets the header again, and every later access uses the column index.
            Me.DataGridView2.Columns.Add(1, "paycode")
            Me.DataGridView2.Columns.Item(0).HeaderText = "paycode"
            Me.DataGridView2.Columns.Add(1, "stmcode")
            Me.DataGridView2.Columns.Item(1).HeaderText = "stmcode"
            Me.DataGridView2.Columns.Add(1, "patcod")
            Me.DataGridView2.Columns.Item(2).HeaderText = "patcod"
            Me.DataGridView2.Columns.Add(1, "stmday")
            Me.DataGridView2.Columns.Item(3).HeaderText = "stmday"
            Me.DataGridView2.Columns.Add(1, "patknj")
            Me.DataGridView2.Columns.Item(4).HeaderText = "患者名"
            Me.DataGridView2.Columns.Add(1, "patank")
            Me.DataGridView2.Columns.Item(5).HeaderText = "patank"
            Me.DataGridView2.Columns.Add(1, "medname")
            Me.DataGridView2.Columns.Item(6).HeaderText = "病院名"
            Me.DataGridView2.Columns.Add(1, "days")
            Me.DataGridView2.Columns.Item(7).HeaderText = "日数"
            Me.DataGridView2.Columns.Add(1, "heft_u")
            Me.DataGridView2.Columns.Item(8).HeaderText = "総量"
            Me.DataGridView2.Columns.Add(1, "pattel")
            Me.DataGridView2.Columns.Item(9).HeaderText = "ＴＥＬ"
            Me.DataGridView2.Columns.Add(1, "patad")
            Me.DataGridView2.Columns.Item(10).HeaderText = "住所"
            ' Copies row by row; target columns 0–7 take source columns 0–7 directly, and 8–10 are
            ' derived.
            Dim j As Integer = 0
            Do While j < Me.DataGridView1.RowCount
                Me.DataGridView2.Rows.Add()
                Me.DataGridView2(0, j).Value = Me.DataGridView1(0, j).Value
                Me.DataGridView2(1, j).Value = Me.DataGridView1(1, j).Value
                Me.DataGridView2(2, j).Value = Me.DataGridView1(2, j).Value
                Me.DataGridView2(3, j).Value = Me.DataGridView1(3, j).Value
                Me.DataGridView2(4, j).Value = Me.DataGridView1(4, j).Value
                Me.DataGridView2(5, j).Value = Me.DataGridView1(5, j).Value
                Me.DataGridView2(6, j).Value = Me.DataGridView1(6, j).Value
                Me.DataGridView2(7, j).Value = Me.DataGridView1(7, j).Value
                ' The total is days × heft via Val, which returns 0 for text that is not numeric;
                ' Str adds a leading space for positive numbers, and then the unit is appended.
                ' For example, days 14, heft 3 and unit 錠 give " 42錠".
                Me.DataGridView2(8, j).Value = Str(Val(Me.DataGridView1(7, j).Value.ToString()) * Val(Me.DataGridView1(8, j).Value.ToString())) & Me.DataGridView1(9, j).Value
                Me.DataGridView2(9, j).Value = Me.DataGridView1(10, j).Value
                ' The address joins patad1 and patad2 with one space.
                Me.DataGridView2(10, j).Value = Me.DataGridView1(11, j).Value.ToString() & " " & Me.DataGridView1(12, j).Value.ToString()
                j = j + 1
            Loop

            ' Hidden columns still hold data: 0 and 4 are read by the Form3 handlers and 5 is
            ' searched.
            Me.DataGridView2.Columns.Item(0).Visible = False
            Me.DataGridView2.Columns.Item(1).Visible = False
            Me.DataGridView2.Columns.Item(2).Visible = False
            Me.DataGridView2.Columns.Item(5).Visible = False
            Me.DataGridView2.Columns.Item(3).HeaderText = "調剤日"
            Me.DataGridView2.Columns.Item(4).HeaderText = "患者名"
            Me.DataGridView2.Columns.Item(6).HeaderText = "病院名"

            Me.DataGridView2.Columns.Item(3).Width = 70
            Me.DataGridView2.Columns.Item(4).Width = 90
            Me.DataGridView2.Columns.Item(6).Width = 200
            Me.DataGridView2.Columns.Item(7).Width = 55
            Me.DataGridView2.Columns.Item(8).Width = 55
            Me.DataGridView2.Columns.Item(9).Width = 90
            Me.DataGridView2.Columns.Item(10).Width = 385
            Me.DataGridView2.AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan

        End If

        ' With no rows there are no selected cells, so Label2 is shown, centered, on top of the
        ' grid.
        If Me.DataGridView2.SelectedCells.Count = 0 Then
            Me.Label2.Visible = True
            Dim a As Integer = 0
            a = (Me.Size.Width - Me.Label2.Width) / 2
            Me.Label2.Location = New System.Drawing.Point(a, 151)
            Me.Label2.BringToFront()
        End If
        If Me.DataGridView2.RowCount > 0 Then
            ' Clears the initial selection of row 0, so opening Form3 or the map needs a row the
            ' user chose.
            Me.DataGridView2.Rows(0).Selected = False
        End If
        Me.TextBox1.Focus()
    End Sub

    '選択した行の情報を次フォームに渡す
    Private Sub DataGridView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.DoubleClick
        ' Item(0) and Item(4) are taken as the paycode and patient-name cells of the selected row;
        ' pay_code is an Integer, so the value is converted on assignment.
        If Me.DataGridView2.SelectedCells.Count > 0 Then
            pay_code = Me.DataGridView2.SelectedCells.Item(0).Value
            knj_name = Me.DataGridView2.SelectedCells.Item(4).Value
            ' Keeps this list inactive while Form3 is open.
            Me.Enabled = False
            Form3.Show()
        End If
    End Sub
    '前画面へ戻る
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()

    End Sub

    '画面閉じる時の処理
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs on every close, whether from Button1 or the window, so Form1 is usable again.
        Form1.Enabled = True
    End Sub
    '処方表示へ次画面( Form3 )を開く
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Me.DataGridView2.SelectedCells.Count > 0 Then
            pay_code = Me.DataGridView2.SelectedCells.Item(0).Value
            knj_name = Me.DataGridView2.SelectedCells.Item(4).Value
            Me.Enabled = False
            Form3.Show()
        End If
    End Sub
    '患者検索
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Me.DataGridView2.RowCount > 0 Then
            ' The search text is turned into katakana, then narrowed to half-width, for example
            ' やまだ → ﾔﾏﾀﾞ. When that differs from the last search, the search restarts at row 0.
            If Not kensaku_moji = StrConv(StrConv(TextBox1.Text, VbStrConv.Katakana), VbStrConv.Narrow) Then
                kensaku_gyou = 0
            End If
            ' An empty text box does nothing and keeps the search position.
            If Not Me.TextBox1.Text = "" Then
                kensaku_moji = StrConv(StrConv(TextBox1.Text, VbStrConv.Katakana), VbStrConv.Narrow)
                Do While kensaku_gyou < Me.DataGridView2.RowCount
                    ' Matching uses the patank column (5) with Like. The characters * ? # typed by
                    ' the user act as patterns, not literals; [ is matched as itself.
                    If (Me.DataGridView2.Item(5, kensaku_gyou).Value.ToString() Like "*" & Replace(StrConv(StrConv(TextBox1.Text, VbStrConv.Katakana), VbStrConv.Narrow), "[", "[[]") & "*") Then
                        ' Only the match stays selected, as 処方表示 and 地図表示 read the first selected cells.
                        Me.DataGridView2.ClearSelection()
                        Me.DataGridView2.Rows(kensaku_gyou).Selected = True
                        Me.DataGridView2.FirstDisplayedScrollingRowIndex = kensaku_gyou
                        ' The next click resumes at the row after this match.
                        kensaku_gyou = kensaku_gyou + 1
                        Exit Sub
                    End If
                    kensaku_gyou = kensaku_gyou + 1
                Loop
                ' Reaching the end with no further match shows Form4 and wraps the next search
                ' back to row 0.
                If kensaku_gyou = Me.DataGridView2.RowCount Then
                    ' Form4 is shown while Form2 is disabled, and the next search starts over at
                    ' row 0.
                    Form4.Show()
                    Me.Enabled = False
                    kensaku_gyou = 0
                End If
            End If
        End If
    End Sub
    'テキストボックス入力中にエンターキー入力で検索ボタンフォーカス移動
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter moves focus to the search button, so a second Enter presses it.
        If e.KeyCode = Keys.Enter Then
            Me.Button3.Focus()
        End If
    End Sub
    'CSV出力フォルダ
    Private Sub CSVファイル出力フォルダToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSVファイル出力フォルダToolStripMenuItem.Click
        ' The chosen folder is saved to the ini file and also used at once for the next export.
        If Me.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            '選択されたフォルダフルパス取得
            csv_folder = FolderBrowserDialog1.SelectedPath
            'フォルダフルパスを表示．
            Windows.Forms.MessageBox.Show(csv_folder + " が選択されました。")
            'iniファイルにcsv保存場所記載
            IniFileWrite("PATRET_csv", "csv_folder", csv_folder, documentPath)

            'csvファイル名設定
            csv_filename = csv_folder + "\patretcsv.csv"

        End If
    End Sub

    'CSV出力ボタン
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' With no rows, no file is written and no message appears.
        If Me.DataGridView2.RowCount > 0 Then
            ' 既ファイル存在する時は削除
            ' The writers below open the file in append mode, so the old file must be deleted
            ' first. Otherwise each export would add onto the previous one.
            If System.IO.File.Exists(csv_filename) Then
                System.IO.File.Delete(csv_filename)
            End If

            '見出し部書込
            Dim now As Date = System.DateTime.Now
            ' True opens in append mode; Encoding.Default is the system ANSI code page.
            Dim sw As New System.IO.StreamWriter(csv_filename, True, System.Text.Encoding.Default)
            ' The first line is the title label, such as drug name and period, followed by the
            ' creation time.
            sw.WriteLine(Label1.Text + "  作成日" & now)
            sw.WriteLine("調剤日,患者名,病院名,日数,総量,ＴＥＬ,住所")
            sw.Close()

            '明細部書込
            Dim rec As Integer
            Dim rec_val As String
            For rec = 0 To Me.DataGridView2.RowCount - 1
                ' The fields are in the same order as the header line: day, name, hospital, days,
                ' total, phone, address. Values are joined with commas as they are.
                rec_val = DataGridView2(3, rec).Value & "," & DataGridView2(4, rec).Value & "," & DataGridView2(6, rec).Value & "," & DataGridView2(7, rec).Value & "," & DataGridView2(8, rec).Value & "," & DataGridView2(9, rec).Value & "," & DataGridView2(10, rec).Value
                ' Each row reopens the file in append mode, so rows follow the two header lines in
                ' grid order.
                Dim sw1 As New System.IO.StreamWriter(csv_filename, True, System.Text.Encoding.Default)
                sw1.WriteLine(rec_val)
                sw1.Close()
            Next
            Windows.Forms.MessageBox.Show("CSVファイル作成しました")
        End If
    End Sub
    '地図表示
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Item(10) is taken as the address cell of the selected row.
        If Me.DataGridView2.SelectedCells.Count > 0 Then
            Dim adress As String = Me.DataGridView2.SelectedCells.Item(10).Value

            Dim sendadress As String = "http://maps.google.co.jp/maps?hl=ja&q="

            ' The address is URL-encoded into the map search query, with the remaining parameters
            ' fixed.
            sendadress = sendadress + System.Web.HttpUtility.UrlEncode(adress) & "&lr=lang_ja&um=1&ie=UTF-8&sa=N&tab=wl&z=15"

            ' Starting a URL opens it in the default browser.
            System.Diagnostics.Process.Start(sendadress)

        End If


    End Sub
End Class
