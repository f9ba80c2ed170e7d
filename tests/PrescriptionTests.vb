Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Opens prescriptions from Form2's list in Form3 and checks the rows, the selection colour after a
''' click, the return to Form2, a failing query and the colour of each dosage-form header. Helpers
''' pick a row and click 処方表示, simulate a mouse click on a grid cell, and flatten Form3's rows into
''' marker|text|amount strings.
''' </summary>
Public Class PrescriptionTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>Selects the listed row and clicks 処方表示.</summary>
    Private Shared Function ShowPrescription(ByVal form2 As Global.WindowsApplication1.Form2, ByVal row As Integer) As Global.WindowsApplication1.Form3
        ' Making a cell of the row current selects that row, and Button2 then opens its
        ' prescription.
        form2.DataGridView2.CurrentCell = form2.DataGridView2(3, row)
        form2.Button2.PerformClick()
        Return Forms().Form3
    End Function

    ''' <summary>Clicks the cell with the mouse.</summary>
    Private Shared Sub Click(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer)
        ' The click point sits 5 pixels inside the cell's on-screen rectangle, so it lands on that
        ' cell only while the cell is displayed.
        Dim cell = grid.GetCellDisplayRectangle(column, row, False)
        Dim mouse As New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 5, 0)
        ' Both handlers are protected, so they are invoked through reflection. The grid then
        ' handles a press and a release at that point as if they came from a real mouse.
        For Each handler In {"OnMouseDown", "OnMouseUp"}
            GetType(DataGridView).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {mouse})
        Next
    End Sub

    ''' <summary>Form3's rows as "marker|text|amount".</summary>
    Private Shared Function Rows(ByVal form3 As Global.WindowsApplication1.Form3) As IEnumerable(Of String)
        ' Column 0 holds 1 on dosage-form header rows. Empty cells become empty parts, which gives
        ' strings such as "|text|".
        Return form3.DataGridView2.Rows.Cast(Of DataGridViewRow)().Select(Function(row) String.Join("|", row.Cells(0).Value, row.Cells(1).Value, row.Cells(2).Value))
    End Function

    <Fact>
    Public Sub ShowsTheSelectedPrescriptionUntilClosed()
        Dim form2 = OpenList(#4/1/2026#, #4/30/2026#)

        Dim form3 = ShowPrescription(form2, 2)

        Assert.True(form3.Visible)
        Assert.False(form2.Enabled)
        Assert.Equal("山本 一郎 様", form3.Label1.Text)
        Assert.Equal({"| 調剤日 2026/04/20|",
                      "| 処方日 2026/04/19　中央病院　田中 医師|",
                      "1|　　内服　　1日3回　　毎食後　　　　7日分|",
                      "|　　　　レバミピド錠100mg|3錠",
                      "|　　　　ロキソプロフェン錠60mg|3錠",
                      "1|　　外用　　1日2回　　朝・夕|",
                      "|　　　　ケトプロフェンテープ20mg|14枚"}, Rows(form3))
        ' Row 5 is the 外用 header: clicking it sets the selection colour to LightCyan. Clicking row
        ' 0, the date line, sets it to White.
        Click(form3.DataGridView2, 1, 5)
        Assert.Equal(Drawing.Color.LightCyan, form3.DataGridView2.DefaultCellStyle.SelectionBackColor)
        Click(form3.DataGridView2, 1, 0)
        Assert.Equal(Drawing.Color.White, form3.DataGridView2.DefaultCellStyle.SelectionBackColor)
        form3.Button1.PerformClick()
        Assert.True(form3.IsDisposed)
        Assert.True(form2.Enabled)
    End Sub

    <Fact>
    Public Sub AFailingQueryIsShownAndClosesThePrescription()
        Dim form2 = OpenList(#4/1/2026#, #4/30/2026#)
        Dim database = SampleDatabase()
        ' The default Form3 instance is taken before the click, so the later check applies to the
        ' instance that the failure closes.
        Dim form3 = Forms().Form3
        ' Moving the file away makes Form3's query fail. The Finally restores it, because
        ' SampleDatabase builds the file only once for all tests.
        IO.File.Move(database, database & ".away")
        Try
            form2.DataGridView2.CurrentCell = form2.DataGridView2(3, 0)
            Assert.True(ClickAnsweringMessageBox(form2.Button2))
        Finally
            IO.File.Move(database & ".away", database)
        End Try

        Assert.True(form3.IsDisposed)
        Assert.True(form2.Enabled)
    End Sub

    <Fact>
    Public Sub EachDosageFormHasItsColourAndCount()
        ' A two-month period lists enough prescriptions to show seven dosage headers.
        Dim form2 = OpenList(#4/1/2026#, #5/31/2026#)
        Dim headers As New List(Of String)

        For row As Integer = 0 To form2.DataGridView2.RowCount - 1
            Dim form3 = ShowPrescription(form2, row)
            ' Only header rows, those holding 1 in column 0, are kept, each with the name of its
            ' row back colour.
            headers.AddRange(From line As DataGridViewRow In form3.DataGridView2.Rows
                             Where line.Cells(0).Value = 1
                             Select CStr(line.Cells(1).Value) & "|" & line.DefaultCellStyle.BackColor.Name)
            form3.Button1.PerformClick()
        Next

        ' Headers appear in grid order. 吸入 has no colour set, and the Name of an empty Color is
        ' "0".
        Assert.Equal({"　　屯服　　　　疼痛時　　　　10回分|LightGreen",
                      "　　注射薬　　1日1回　　朝食前|Yellow",
                      "　　吸入　　1日2回　　朝・夕|0",
                      "　　一包化薬　　1日2回　　朝夕食後　　　　14日分|LightSkyBlue",
                      "　　内服　　1日3回　　毎食後　　　　7日分|LightCyan",
                      "　　外用　　1日2回　　朝・夕|LightPink",
                      "　　内服　　1日3回　　毎食後　　　　5日分|LightCyan"}, headers)
    End Sub
End Class
