Public Class MenuTests

    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    <Fact>
    Public Sub SaveWritesEveryRowAsShiftJis()
        Dim folder As String = NewFolder()
        Using form As frmMain = Open()
            Assert.Null(Answer(AddressOf form.menuMainEditADConnect.PerformClick))
            form.sfdCsvFile.InitialDirectory = folder
            Assert.Equal(frmMain.strMsgTitle, Answer(AddressOf form.menuMainEditSaveAsCsv.PerformClick, True))
            ' One line a row, the 32 cells in the grid's order; a cell with a comma or a quote is
            ' quoted, its quotes doubled.
            Dim lines As String() = File.ReadAllText(Path.Combine(folder, "adlist.csv"), Encoding.GetEncoding(932)).Split({vbCrLf}, StringSplitOptions.None)
            Array.Sort(lines, StringComparer.Ordinal)
            Assert.Equal({"",
                "sato,佐藤 次郎,佐藤,次郎,,""営業部 """"第一課"""", 大阪"",,,,sato@sample.local,,,,,,,,,,,,,,,,,,,,営業部,サンプル商事,""cn=山田 太郎,dc=sample,dc=local""",
                "suzuki,鈴木 花子,鈴木,花子,,,,03-1234-5680,,suzuki@sample.local,,,,,千代田区,東京都,,,,,,090-3333-4444,,,,,,,主任,総務部,サンプル商事,""cn=山田 太郎,dc=sample,dc=local""",
                "yamada,山田 太郎,山田,太郎,T,総務部長,本社,03-1234-5678,03-1234-5679;03-1234-5677,yamada@sample.local,http://www.sample.local/,http://www.sample.local/yamada/,千代田1-1,100,千代田区,東京都,100-0001,392,03-9876-5432,020-1111-2222,020-1111-3333,090-1111-2222,080-1111-2222,03-1234-5670,03-1234-5671,1001,1002,管理職,部長,総務部,サンプル商事,"}, lines)
            Assert.Equal("CSVファイルへの保存が完了しました。", form.statusLab.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveToFileInUseShowsErrorAndHidesProgress()
        Dim folder As String = NewFolder()
        Using form As frmMain = Open()
            Assert.Null(Answer(AddressOf form.menuMainEditADConnect.PerformClick))
            form.sfdCsvFile.InitialDirectory = folder
            ' Another program holds the file open.
            Using File.Open(Path.Combine(folder, "adlist.csv"), FileMode.Create, FileAccess.ReadWrite, FileShare.None)
                Assert.Equal(frmMain.strMsgTitle, Answer(AddressOf form.menuMainEditSaveAsCsv.PerformClick, True))
            End Using
            Assert.False(form.statusProgress.Visible)
            Assert.Equal("CSVファイルへの保存に失敗しました。", form.statusLab.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWithEmptyGridShowsNoDialog()
        Dim folder As String = NewFolder()
        Using form As frmMain = Open()
            form.sfdCsvFile.InitialDirectory = folder
            Assert.Null(Answer(AddressOf form.menuMainEditSaveAsCsv.PerformClick, True))
            Assert.Empty(IO.Directory.GetFiles(folder))
        End Using
    End Sub

    <Fact>
    Public Sub VersionShowsMessageBox()
        Using form As frmMain = Open()
            Assert.Equal(frmMain.strMsgTitle, Answer(AddressOf form.menuMainHelpVersion.PerformClick))
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesMainWindow()
        ' Application.Exit closes every open form of the test process; the other tests dispose of
        ' their own forms, and under Mono their dialogs still show after it (seen), so none
        ' depends on running before this one.
        Dim form As frmMain = Open()
        form.menuMainFileExit.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
