Imports System.Data.OleDb
Public Class Form3
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every failing statement below is skipped and the next one runs. With an empty result,
        ' each read of row 0 fails, so the rows already added stay blank and no error is shown.
        ' A failing query (no database file, a missing table or column) is shown, and the form
        ' closes.
        On Error Resume Next
        Label1.Text = Form2.knj_name + " 様"
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Form1.dir_mdb)
        Dim cncommand As OleDbCommand = cn.CreateCommand()
        Dim adapter As New OleDbDataAdapter(cncommand)
        Dim table As New DataTable()
        '投与前日、最終投与日、医薬品名、診療科、薬名、単位名、用法コード、服用方法、服用回数
        '1日の服用回数、1回の服用量、1日の服用量、
        cncommand.CommandText = "SELECT RPPSTMHIST.stmday, RPPSTMBYOIN.outdate, RPPSTMBYOIN.medname, RPPSTMBYOIN.docname, RPPSTMINFO.infocode, RPPSTMINFO.takemode, " _
              + "RPPSTMINFO.taketimes, RPPSTMINFO.taketime, RPPSTMINFO.days, RPPSTMPHY.yakname, RPPSTMPHY.heft, " _
              + "RPPSTMPHY.yakunit, RPPSTMBYOIN.paycode " _
              + "FROM (RPPSTMHIST INNER JOIN RPPSTMBYOIN ON RPPSTMHIST.stmcode = RPPSTMBYOIN.r_stmcode) " _
              + "INNER JOIN (RPPSTMINFO INNER JOIN RPPSTMPHY ON RPPSTMINFO.infocode = RPPSTMPHY.r_infocode) " _
              + "ON RPPSTMBYOIN.paycode = RPPSTMINFO.r_paycode " _
              + "WHERE RPPSTMBYOIN.paycode = ?"
        ' OleDb parameters are positional, so the "?" name is ignored and only the order of Add
        ' calls matters; Form2.pay_code fills the single placeholder in the WHERE clause.
        cncommand.Parameters.AddWithValue("?", Form2.pay_code)
        ' The connection is never opened explicitly; Fill opens it for the query and closes it
        ' again afterwards.
        adapter.Fill(table)
        If Err.Number <> 0 Then
            Windows.Forms.MessageBox.Show("処方内容を読み込めませんでした。" & vbCrLf & Err.Description)
            Me.Close()
            Exit Sub
        End If
        ' Everything below reads DataGridView1 by column index in SELECT order: 0 stmday, 1
        ' outdate, 2 medname, 3 docname, 4 infocode, 5 takemode, 6 taketimes, 7 taketime, 8 days,
        ' 9 yakname, 10 heft, 11 yakunit. Reordering the SELECT list shifts all of these.
        DataGridView1.DataSource = table
        DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        table.Dispose()
        adapter.Dispose()
        cncommand.Dispose()
        cn.Dispose()
        ' Four columns are added, each named "1" with an empty header, and are used only by index:
        ' 0 holds the hidden header marker, 1 the text, 2 the amount, and 3 stays empty as a
        ' narrow margin.
        DataGridView2.Columns.Add(1, "")
        DataGridView2.Columns(0).HeaderText = ""
        DataGridView2.Columns(0).Width = 30
        DataGridView2.Columns.Add(1, "")
        DataGridView2.Columns(1).HeaderText = ""
        DataGridView2.Columns(1).Width = 300
        DataGridView2.Columns.Add(1, "")
        DataGridView2.Columns(2).HeaderText = ""
        DataGridView2.Columns(2).Width = 50
        DataGridView2.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView2.Columns.Add(1, "")
        DataGridView2.Columns(3).HeaderText = ""
        DataGridView2.Columns(3).Width = 15
        '一包化薬にして詳細表示する時、次のレコードを一包後にする
        Dim datgrid1cnt As Integer = 0
        Dim datgrid2cnt As Integer = 0
        DataGridView2.Rows.Add()
        ' Both date rows come from source row 0 only.
        DataGridView2.Item(1, datgrid2cnt).Value = " 調剤日 " + DataGridView1.Item(0, 0).Value
        datgrid2cnt = datgrid2cnt + 1
        DataGridView2.Rows.Add()
        DataGridView2.Item(1, datgrid2cnt).Value = " 処方日 " + DataGridView1.Item(1, 0).Value + _
            "　" + DataGridView1.Item(2, 0).Value + _
            "　" + DataGridView1.Item(3, 0).Value
        datgrid2cnt = datgrid2cnt + 1
        DataGridView2.Rows.Add()
        ' The mode is compared after cell_replace strips spaces, so a padded value still matches,
        ' while the displayed text uses the raw value. 屯服 appends column 8 as "回分", 内服 and 一包化薬
        ' append it as "日分", 外用 and 注射薬 show no count, and any other mode gets no colour.
        If cell_replace(DataGridView1.Item(5, 0).Value) = "屯服" Then
            DataGridView2.Rows(datgrid2cnt).DefaultCellStyle.BackColor = Color.LightGreen
            DataGridView2.Item(1, datgrid2cnt).Value = "　　" + _
                DataGridView1.Item(5, 0).Value + _
                "　　" + cell_replace(DataGridView1.Item(6, 0).Value) + _
                "　　" + cell_replace(DataGridView1.Item(7, 0).Value) + _
                "　　　　" + cell_replace(Str(DataGridView1.Item(8, 0).Value)) + "回分"
        ElseIf cell_replace(DataGridView1.Item(5, 0).Value) = "外用" Then
            DataGridView2.Rows(datgrid2cnt).DefaultCellStyle.BackColor = Color.LightPink
            DataGridView2.Item(1, datgrid2cnt).Value = "　　" + _
                DataGridView1.Item(5, 0).Value + "　　" + cell_replace(DataGridView1.Item(6, 0).Value) + "　　" + _
                cell_replace(DataGridView1.Item(7, 0).Value)
        ElseIf cell_replace(DataGridView1.Item(5, 0).Value) = "注射薬" Then
            DataGridView2.Rows(datgrid2cnt).DefaultCellStyle.BackColor = Color.Yellow
            DataGridView2.Item(1, datgrid2cnt).Value = "　　" + _
                DataGridView1.Item(5, 0).Value + "　　" + cell_replace(DataGridView1.Item(6, 0).Value) + _
                "　　" + cell_replace(DataGridView1.Item(7, 0).Value)
        ElseIf cell_replace(DataGridView1.Item(5, 0).Value) = "内服" Then
            DataGridView2.Rows(datgrid2cnt).DefaultCellStyle.BackColor = Color.LightCyan
            DataGridView2.Item(1, datgrid2cnt).Value = "　　" + _
                DataGridView1.Item(5, 0).Value + "　　" + cell_replace(DataGridView1.Item(6, 0).Value) + _
                "　　" + cell_replace(DataGridView1.Item(7, 0).Value) + _
                "　　　　" + cell_replace(Str(DataGridView1.Item(8, 0).Value)) + "日分"
        ElseIf cell_replace(DataGridView1.Item(5, datgrid1cnt).Value) = "一包化薬" Then
            DataGridView2.Rows(datgrid2cnt).DefaultCellStyle.BackColor = Color.LightSkyBlue
            DataGridView2.Item(1, datgrid2cnt).Value = "　　" + DataGridView1.Item(5, datgrid1cnt).Value + "　　" + _
                cell_replace(DataGridView1.Item(6, datgrid1cnt).Value) + "　　" + _
                cell_replace(DataGridView1.Item(7, datgrid1cnt).Value) + _
                "　　　　" + cell_replace(Str(DataGridView1.Item(8, datgrid1cnt).Value)) + "日分"
        Else
            DataGridView2.Item(1, datgrid2cnt).Value = "　　" + DataGridView1.Item(5, 0).Value + "　　" + _
                             cell_replace(DataGridView1.Item(6, 0).Value) + "　　" + _
                             cell_replace(DataGridView1.Item(7, 0).Value)
        End If
        ' The 1 in hidden column 0 is what marks this row as a group header.
        DataGridView2.Item(0, datgrid2cnt).Value = 1
        datgrid2cnt = datgrid2cnt + 1
        DataGridView2.Rows.Add()
        ' Drug row: the name is indented in column 1, and column 2 holds heft and unit joined. For
        ' example, Str(2) gives " 2", which cell_replace turns into "2" before the unit is
        ' appended.
        DataGridView2.Item(1, datgrid2cnt).Value = "　　　　" + _
            cell_replace(DataGridView1.Item(9, 0).Value)
        DataGridView2.Item(2, datgrid2cnt).Value = _
            cell_replace(Str(DataGridView1.Item(10, 0).Value)) + _
            cell_replace(DataGridView1.Item(11, 0).Value)
        '選択したレコードで、医薬品名が2行目以降同じ時は行を追加する
        '2008以降の変更点　RPPSTMINFOはMEDNAMEが無くなり、INFOCODEで1+剤毎に区別している
        If DataGridView1.RowCount > 1 Then
            ' DataGridView2 already has at least four rows and gains at least one row per pass,
            ' while datgrid1cnt gains one, so this test stays true; the loop ends only at the exit
            ' check below.
            Do While datgrid1cnt < DataGridView2.RowCount - 1
                ' The same infocode as the next source row means the next drug belongs under the
                ' current header, so only a drug row is added.
                If DataGridView1.Item(4, datgrid1cnt).Value = DataGridView1.Item(4, datgrid1cnt + 1).Value Then
                    datgrid2cnt = datgrid2cnt + 1
                    datgrid1cnt = datgrid1cnt + 1
                    DataGridView2.Rows.Add()
                    DataGridView2.Item(1, datgrid2cnt).Value = "　　　　" + _
                     cell_replace(DataGridView1.Item(9, datgrid1cnt).Value)
                    DataGridView2.Item(2, datgrid2cnt).Value = _
                        cell_replace(Str(DataGridView1.Item(10, datgrid1cnt).Value)) + _
                        cell_replace(DataGridView1.Item(11, datgrid1cnt).Value)
                Else
                    ' A different infocode starts a new group: a header row built by the same
                    ' rules as the first one, then its first drug row.
                    datgrid1cnt = datgrid1cnt + 1
                    datgrid2cnt = datgrid2cnt + 1
                    DataGridView2.Rows.Add()
                    If cell_replace(DataGridView1.Item(5, datgrid1cnt).Value) = "屯服" Then
                        DataGridView2.Rows(datgrid2cnt).DefaultCellStyle.BackColor = Color.LightGreen
                        DataGridView2.Item(1, datgrid2cnt).Value = "　　" + _
                           DataGridView1.Item(5, datgrid1cnt).Value + _
                           "　　" + cell_replace(DataGridView1.Item(6, datgrid1cnt).Value) + _
                           "　　" + cell_replace(DataGridView1.Item(7, datgrid1cnt).Value) + _
                           "　　　　" + cell_replace(Str(DataGridView1.Item(8, datgrid1cnt).Value)) + "回分"
                    ElseIf cell_replace(DataGridView1.Item(5, datgrid1cnt).Value) = "外用" Then
                        DataGridView2.Rows(datgrid2cnt).DefaultCellStyle.BackColor = Color.LightPink
                        ' The 外用 text is built in three steps but ends up the same as the single
                        ' expressions in the other branches.
                        DataGridView2.Item(1, datgrid2cnt).Value = "　　" + DataGridView1.Item(5, datgrid1cnt).Value
                        DataGridView2.Item(1, datgrid2cnt).Value = DataGridView2.Item(1, datgrid2cnt).Value + _
                          "　　" + cell_replace(DataGridView1.Item(6, datgrid1cnt).Value)
                        DataGridView2.Item(1, datgrid2cnt).Value = DataGridView2.Item(1, datgrid2cnt).Value + _
                          "　　" + cell_replace(DataGridView1.Item(7, datgrid1cnt).Value)
                    ElseIf cell_replace(DataGridView1.Item(5, datgrid1cnt).Value) = "注射薬" Then
                        DataGridView2.Rows(datgrid2cnt).DefaultCellStyle.BackColor = Color.Yellow
                        DataGridView2.Item(1, datgrid2cnt).Value = "　　" + _
                           DataGridView1.Item(5, datgrid1cnt).Value + _
                           "　　" + cell_replace(DataGridView1.Item(6, datgrid1cnt).Value) + _
                            "　　" + cell_replace(DataGridView1.Item(7, datgrid1cnt).Value)
                    ElseIf cell_replace(DataGridView1.Item(5, datgrid1cnt).Value) = "内服" Then
                        DataGridView2.Rows(datgrid2cnt).DefaultCellStyle.BackColor = Color.LightCyan
                        DataGridView2.Item(1, datgrid2cnt).Value = "　　" + _
                        DataGridView1.Item(5, datgrid1cnt).Value + _
                        "　　" + cell_replace(DataGridView1.Item(6, datgrid1cnt).Value) + _
                        "　　" + cell_replace(DataGridView1.Item(7, datgrid1cnt).Value) + _
                        "　　　　" + cell_replace(Str(DataGridView1.Item(8, datgrid1cnt).Value)) + "日分"
                    ElseIf cell_replace(DataGridView1.Item(5, datgrid1cnt).Value) = "一包化薬" Then
                        DataGridView2.Rows(datgrid2cnt).DefaultCellStyle.BackColor = Color.LightSkyBlue
                        DataGridView2.Item(1, datgrid2cnt).Value = "　　" + DataGridView1.Item(5, datgrid1cnt).Value + _
                            "　　" + cell_replace(DataGridView1.Item(6, datgrid1cnt).Value) + _
                            "　　" + cell_replace(DataGridView1.Item(7, datgrid1cnt).Value) + _
                            "　　　　" + cell_replace(Str(DataGridView1.Item(8, datgrid1cnt).Value)) + "日分"

                    Else
                        DataGridView2.Item(1, datgrid2cnt).Value = "　　" + DataGridView1.Item(5, datgrid1cnt).Value + _
                            "　　" + cell_replace(DataGridView1.Item(6, datgrid1cnt).Value) + _
                            "　　" + cell_replace(DataGridView1.Item(7, datgrid1cnt).Value)
                    End If
                    DataGridView2.Item(0, datgrid2cnt).Value = 1
                    datgrid2cnt = datgrid2cnt + 1
                    DataGridView2.Rows.Add()
                    DataGridView2.Item(1, datgrid2cnt).Value = "　　　　" + _
                        cell_replace(DataGridView1.Item(9, datgrid1cnt).Value)
                    DataGridView2.Item(2, datgrid2cnt).Value = _
                         cell_replace(Str(DataGridView1.Item(10, datgrid1cnt).Value)) + _
                        cell_replace(DataGridView1.Item(11, datgrid1cnt).Value)
                End If
                ' Stops once datgrid1cnt points at the last source row, because the comparison
                ' above always reads row datgrid1cnt + 1.
                If datgrid1cnt + 1 = DataGridView1.RowCount Then Exit Do
            Loop
        End If
        Dim cnt1 As Integer = 0
        ' Row heights are forced to a fixed 18 pixels after all rows exist.
        Do While cnt1 < DataGridView2.RowCount
            DataGridView2.Rows(cnt1).Height = 18
            cnt1 += 1
        Loop
        Label1.Location = New Point(10, 5)
        DataGridView2.RowHeadersVisible = False
        DataGridView2.ColumnHeadersVisible = False
        ' Starting with a white selection keeps the initially selected cell unhighlighted until
        ' SelectionChanged picks a colour.
        DataGridView2.DefaultCellStyle.SelectionForeColor = Color.Black
        DataGridView2.DefaultCellStyle.SelectionBackColor = Color.White
        ' Hiding column 0 keeps the marker values out of view while they remain readable.
        DataGridView2.Columns(0).Visible = False
    End Sub
    Private Function cell_replace(ByVal yaku As String) As String
        ' The result has no half-width or full-width spaces left, e.g. " 14" becomes "14". A
        ' DBNull cell fails its conversion to String at the call in Form3_Load, where Resume Next
        ' skips the whole assignment.
        yaku = Replace(yaku, " ", "")
        yaku = Replace(yaku, "  ", "")
        yaku = Replace(yaku, "　", "")
        yaku = Replace(yaku, "      ", "")
        Return yaku
    End Function

    Public Sub DataGridView2_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView2.CellPainting
        ' All four cell borders are removed, so the grid shows no lines.
        e.AdvancedBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
        e.AdvancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
        e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
        e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
        ' Header cells (index -1) keep their default painting. Only real cells are painted here.
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            ' Clearing the Focus bit paints every other part but never the focus rectangle.
            Dim paintParts As DataGridViewPaintParts = _
                e.PaintParts And Not DataGridViewPaintParts.Focus
            e.Paint(e.ClipBounds, paintParts)

            ' Handled stops the grid from painting the cell again with its own defaults.
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Returns False only for header rows, whose hidden column 0 holds 1; every other row,
    ''' including the date rows, gives True. The column argument plays no part.
    ''' </summary>
    Public Function IsTheSameCellValue(ByVal column As Integer, ByVal row As Integer) As Boolean
        If DataGridView2.Item(0, row).Value = 1 Then Return False
        Return True
    End Function
    Private Sub DataGridView2_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.SelectionChanged
        ' Header rows show their selection in LightCyan. Drug and date rows stay white, so their
        ' selection remains invisible. Closing the form clears the selection, leaving no cell to read.
        If DataGridView2.SelectedCells.Count = 0 Then Exit Sub
        ' The row of the first selected cell alone decides the colour for the whole selection.
        If DataGridView2.Item(0, DataGridView2.SelectedCells(0).RowIndex).Value = 1 Then
            DataGridView2.DefaultCellStyle.SelectionForeColor = Color.Black
            DataGridView2.DefaultCellStyle.SelectionBackColor = Color.LightCyan
        Else
            DataGridView2.DefaultCellStyle.SelectionForeColor = Color.Black
            DataGridView2.DefaultCellStyle.SelectionBackColor = Color.White
        End If
    End Sub
    Private Sub Form3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including the early close after a failed query, so Form2 is always
        ' usable again.
        Form2.Enabled = True
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closing here also goes through Form3_FormClosing.
        Me.Close()
    End Sub
End Class
