''' <summary>
''' Tests fetching the user list from the directory server run beside the tests. Each test opens the
''' main window and clicks the connect button through Answer, which closes any window that opens,
''' then checks the grid and the status bar. Two tests stop the directory server and, in a Finally,
''' start it again so later tests find the usual users.
''' </summary>
Public Class FetchTests

    <Fact>
    Public Sub ToolbarFillsGridWithUsersOnly()
        Using form As frmMain = Open()
            ' Answer returns Nothing here, so the fetch opened no dialog.
            Assert.Null(Answer(AddressOf form.toolADConnect.PerformClick))
            Dim headers As New List(Of String)
            For Each column As DataGridViewColumn In form.dgvADList.Columns
                headers.Add(column.HeaderText)
            Next
            Assert.Equal("ユーザーID,表示名,姓,名,イニシャル,説明,事業所,電話番号,その他電話番号,メール," &
                         "Webページ,その他Webページ,番地,私書箱,市区町村,都道府県,郵便番号,国コード,自宅," &
                         "ポケットベル,その他のポケットベル,携帯電話,その他の携帯電話,FAX,その他のFAX,IP電話," &
                         "その他のIP電話,メモ話,役職,部署,会社,上司", String.Join(",", headers))
            ' One row a user; the computer account and the contact are left out.
            Dim rows As New SortedDictionary(Of String, Integer)
            For row As Integer = 0 To form.dgvADList.Rows.Count - 1
                ' SortedDictionary.Add throws on a repeated ID, so each user must fill exactly one
                ' row, and the sorted keys make the check independent of the grid's row order.
                rows.Add(Cell(form, row, "ユーザーID"), row)
            Next
            Assert.Equal({"sato", "suzuki", "yamada"}, rows.Keys)
            Assert.Equal("山田 太郎", Cell(form, rows("yamada"), "表示名"))
            Assert.Equal("千代田1-1", Cell(form, rows("yamada"), "番地"))
            Assert.Equal("1002", Cell(form, rows("yamada"), "その他のIP電話"))
            ' Each value of a multi-valued attribute, in the server's order.
            Assert.Equal("03-1234-5679;03-1234-5677", Cell(form, rows("yamada"), "その他電話番号"))
            ' Cell calls ToString on the value, so a user with no manager must hold an empty
            ' string rather than Nothing.
            Assert.Equal("", Cell(form, rows("yamada"), "上司"))
            Assert.Equal("cn=山田 太郎,dc=sample,dc=local", Cell(form, rows("suzuki"), "上司"))
            Assert.Equal("ユーザーリストの取得が完了しました。", form.statusLab.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SearchWithNoUsersEmptiesGrid()
        Using form As frmMain = Open()
            ' Filling the grid first shows that the later empty result clears the earlier rows.
            Assert.Null(Answer(AddressOf form.toolADConnect.PerformClick))
            Try
                Directory("stop")
                Directory("start " & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "empty.ldif"))
                Assert.Null(Answer(AddressOf form.toolADConnect.PerformClick))
                Assert.Equal(0, form.dgvADList.Rows.Count)
                Assert.Equal("ユーザーリストの取得が完了しました。", form.statusLab.Text)
            Finally
                Directory("stop")
                ' Starting without a file restarts the server on its usual data for the tests that
                ' follow.
                Directory("start")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub NoServerShowsErrorAndKeepsRows()
        Using form As frmMain = Open()
            ' The first fetch loads three users, so the failed fetch can be seen to leave them in
            ' place.
            Assert.Null(Answer(AddressOf form.toolADConnect.PerformClick))
            Try
                Directory("stop")
                ' The failure shows a message box titled strMsgTitle, which Answer closes and
                ' whose title it returns.
                Assert.Equal(frmMain.strMsgTitle, Answer(AddressOf form.toolADConnect.PerformClick))
                Assert.Equal("認証サーバからのデータ取得に失敗しました。", form.statusLab.Text)
                Assert.Equal(3, form.dgvADList.Rows.Count)
            Finally
                Directory("start")
            End Try
        End Using
    End Sub
End Class
