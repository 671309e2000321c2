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
            Dim expected As New StringBuilder
            For Each row As DataGridViewRow In form.dgvADList.Rows
                Dim cells As New List(Of String)
                For Each value As DataGridViewCell In row.Cells
                    cells.Add(value.Value.ToString())
                Next
                Assert.Equal(32, cells.Count)
                expected.Append(String.Join(",", cells) & vbCrLf)
            Next
            Assert.Contains("山田 太郎", expected.ToString())
            Assert.Equal(expected.ToString(), File.ReadAllText(Path.Combine(folder, "adlist.csv"), Encoding.GetEncoding(932)))
            Assert.Equal("CSVファイルへの保存が完了しました。", form.statusLab.Text)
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
