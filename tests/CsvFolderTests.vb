Imports System.IO
Imports Xunit

''' <summary>
''' Checks that a CSV folder saved to the ini file is read back when Form2 next opens, and that the
''' CSV export is then written there. Dispose closes every form and deletes the ini, so other tests
''' get the desktop default.
''' </summary>
Public Class CsvFolderTests
    Implements IDisposable

    Private ReadOnly ini As String = Path.Combine(Documents(), "rpp_patret", "patret.ini")

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        File.Delete(ini)
    End Sub

    <Fact>
    Public Sub TheKeptFolderIsReadBackOnTheNextStartAndGetsTheCsv()
        Directory.CreateDirectory(Path.GetDirectoryName(ini))
        Dim folder = Path.Combine(Path.GetTempPath(), "patret-csv-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim form2 = OpenList(#4/1/2026#, #4/30/2026#)
        ' The folder is kept under the key csv_folder in section PATRET_csv of the ini that Form2
        ' uses.
        form2.IniFileWrite("PATRET_csv", "csv_folder", folder, form2.documentPath)
        form2.Close()

        form2 = OpenList(#4/1/2026#, #4/30/2026#)
        Assert.Equal(folder, form2.csv_folder)
        ClickAnsweringMessageBox(form2.Button4)

        ' Five lines are a title, the header row and the three patients listed for April 2026.
        Assert.Equal(5, File.ReadAllLines(Path.Combine(folder, "patretcsv.csv")).Length)
    End Sub
End Class
