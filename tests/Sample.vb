Imports System.IO
Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's own forms, as its default instances join them, on the sample database.
''' </summary>
Module Sample

    Public Const Drug As String = "1149019F1020"
    Public Const DrugName As String = "ロキソプロフェン錠60mg"

    Private database As String

    Public Function Forms() As Global.WindowsApplication1.My.MyProject.MyForms
        Return Global.WindowsApplication1.My.MyProject.Forms
    End Function

    ''' <summary>The sample database, made once from stubs/sample.sql.</summary>
    Public Function SampleDatabase() As String
        If database Is Nothing Then
            database = Path.Combine(Path.GetTempPath(), "patret-sample-" & Guid.NewGuid().ToString("N") & ".mdb")
            Using connection As New SqliteConnection("Data Source=" & database), command As SqliteCommand = connection.CreateCommand()
                connection.Open()
                command.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.sql"))
                command.ExecuteNonQuery()
            End Using
        End If
        Return database
    End Function

    ''' <summary>
    ''' My Documents, where the ini file is, with the desktop below it under Mono: the README's test
    ''' command points HOME at a new folder, so that no user's own files are touched.
    ''' </summary>
    Public Function Documents() As String
        Dim folder = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Assert.StartsWith(Path.GetTempPath(), folder)
        Return folder
    End Function

    ''' <summary>Fills Form1 and clicks 患者一覧, as a user does; gives the Form2 it opens.</summary>
    Public Function OpenList(ByVal hajime As Date, ByVal owari As Date) As Global.WindowsApplication1.Form2
        Dim form1 = Forms().Form1
        form1.Show()
        form1.TextBox1.Text = SampleDatabase()
        form1.TextBox2.Text = Drug
        form1.TextBox3.Text = DrugName
        form1.DateTimePicker1.Value = hajime
        form1.DateTimePicker2.Value = owari
        form1.Button1.PerformClick()
        Return Forms().Form2
    End Function

    ''' <summary>Clicks the button, answering the modal box that it opens; tells whether one opened.</summary>
    Public Function ClickAnsweringMessageBox(ByVal button As Button) As Boolean
        Dim answered = False
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms
                                       If form.Modal Then
                                           timer.Stop()
                                           form.Close()
                                           answered = True
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        button.PerformClick()
        timer.Dispose()
        Return answered
    End Function

    ''' <summary>Closes every form still open, so each test starts anew.</summary>
    Public Sub CloseAll()
        For Each form As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            form.Close()
        Next
    End Sub
End Module
