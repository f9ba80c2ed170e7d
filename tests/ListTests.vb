Imports System.IO
Imports Xunit

''' <summary>
''' Drives Form1 into Form2 on the sample database and checks the patient list, the kana search
''' through the grid, the no-data label and the CSV export to the desktop. Each test opens Form2
''' through OpenList, and Dispose closes every form so the next test starts with fresh default
''' instances.
''' </summary>
Public Class ListTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub Form1ListsTheDrugsPatientsInThePeriod()
        Dim form2 = OpenList(#4/1/2026#, #4/30/2026#)

        Assert.True(form2.Visible)
        Assert.False(Forms().Form1.Enabled)
        Assert.Equal(DrugName & " (2026/04/01～2026/04/30)", form2.Label1.Text)
        Dim grid = form2.DataGridView2
        ' Column 3 holds the dispensing dates, expected in date order for April 2026.
        Assert.Equal({"2026/04/03", "2026/04/10", "2026/04/20"}, Enumerable.Range(0, grid.RowCount).Select(Function(row) CStr(grid(3, row).Value)))
        ' For the last row, the name is in column 4 and the days in column 7. The total in column
        ' 8 is text with a leading space.
        Assert.Equal({"山本 一郎", "7", " 21錠"}, {grid(4, 2).Value, grid(7, 2).Value.ToString(), grid(8, 2).Value})

        form2.Button1.PerformClick()
        Assert.True(Forms().Form1.Enabled)
    End Sub

    <Fact>
    Public Sub KanaSearchSelectsEachMatchThenShowsForm4AtTheEnd()
        Dim form2 = OpenList(#4/1/2026#, #4/30/2026#)
        Dim grid = form2.DataGridView2

        ' With an empty search box, nothing is selected and Form4 stays hidden.
        form2.Button3.PerformClick()
        Assert.False(Forms().Form4.Visible)
        Assert.Equal(0, grid.SelectedRows.Count)

        ' Rows 0 and 2 match やま, and each click moves the selection to the next match below.
        form2.TextBox1.Text = "やま"
        form2.Button3.PerformClick()
        Assert.True(grid.Rows(0).Selected)
        Assert.True(form2.Enabled)

        form2.Button3.PerformClick()
        Assert.True(grid.Rows(2).Selected)
        Assert.Equal(1, grid.SelectedRows.Count)
        Dim form4 = Forms().Form4
        Assert.False(form4.Visible)
        Assert.True(form2.Enabled)

        ' A click after the last match does not wrap around: it shows Form4 and disables Form2.
        form2.Button3.PerformClick()
        Assert.True(form4.Visible)
        Assert.False(form2.Enabled)

        ' Closing Form4 enables Form2 again, and the next search starts from the top row.
        form4.Button1.PerformClick()
        Assert.True(form2.Enabled)
        form2.Button3.PerformClick()
        Assert.True(grid.Rows(0).Selected)
    End Sub

    <Fact>
    Public Sub NoDataShowsInFrontOfTheGridWhenNothingIsListedAndAFailingQueryIsReported()
        ' April 2025 has no dispensing. The label shows in front of the grid, because a lower
        ' child index is higher in the z-order.
        Dim form2 = OpenList(#4/1/2025#, #4/30/2025#)
        Assert.True(form2.Label2.Visible)
        Assert.True(form2.Controls.GetChildIndex(form2.Label2) < form2.Controls.GetChildIndex(form2.DataGridView2))

        form2.Close()
        Assert.False(OpenList(#4/1/2026#, #4/30/2026#).Label2.Visible)

        ' A database path that does not exist makes the query fail. A message box reports the
        ' failure, and the no-data label still shows.
        Forms().Form2.Close()
        Dim missing = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        Forms().Form1.TextBox1.Text = missing
        Assert.True(ClickAnsweringMessageBox(Forms().Form1.Button1))
        Assert.True(Forms().Form2.Label2.Visible)
    End Sub

    <Fact>
    Public Sub CsvGoesToTheDesktopReplacingTheOlderFile()
        ' Deleting the ini removes any saved CSV folder, so the export falls back to the desktop.
        File.Delete(Path.Combine(Documents(), "rpp_patret", "patret.ini"))
        Dim desktop = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Dim csv = Path.Combine(desktop, "patretcsv.csv")
        Directory.CreateDirectory(desktop)
        File.WriteAllText(csv, "older" & vbCrLf)
        Dim form2 = OpenList(#4/1/2026#, #4/30/2026#)

        ClickAnsweringMessageBox(form2.Button4)

        ' The older line is gone, so the export replaced the file: a title, a header and three
        ' rows.
        Dim lines = File.ReadAllLines(csv, Text.Encoding.Default)
        Assert.Equal(5, lines.Length)
        Assert.StartsWith(form2.Label1.Text & "  作成日", lines(0))
        Assert.Equal("調剤日,患者名,病院名,日数,総量,ＴＥＬ,住所", lines(1))
        Assert.Equal("2026/04/03,山田 太郎,さくら内科,10, 10錠,03-0000-0001,東京都千代田区一番町1-1 さくらハイツ101", lines(2))
    End Sub
End Class
