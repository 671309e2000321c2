' Lists the user accounts of the current Windows domain in a grid and saves that grid as a CSV
' file. GetADList runs from either the menu or the toolbar. It searches the directory for
' person/user objects, copies 32 attributes of each into a DataTable and binds that table to
' dgvADList. SaveCsvData reads the bound grid back by column index, escapes each value with
' CsvField, and writes the file only after the user picks a path. Both routines run on the UI
' thread, so they call Application.DoEvents to let the status label and progress bar repaint
' between blocking steps.
Imports System
Imports System.Text
Imports System.Security
Imports System.Runtime
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Windows.Forms
Imports System.DirectoryServices
Imports System.IO

Public Class frmMain

    ''' <summary>
    ''' Used as the caption of every message box the form shows, including error reports from both
    ''' routines.
    ''' </summary>
    Public Const strMsgTitle As String = "ADUserListMaker(ActiveDirectory内のユーザーリスト作成)"

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    'データグリッドビュー行番号表示
    Private Sub dgvADList_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvADList.CellPainting
        '行ヘッダの描画の時、行番号を描く
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            '背景などを描画する
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            '行番号を描画する範囲を決定する
            Dim indexRect As Rectangle = e.CellBounds
            ' Shrinks the header rectangle by 2 pixels on each side so the right-aligned number
            ' does not touch the cell border.
            indexRect.Inflate(-2, -2)
            '行番号を描画する
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), _
                e.CellStyle.Font, indexRect, e.CellStyle.ForeColor, _
                TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            ' Marks the cell as painted, so the grid does not draw its default empty row header
            ' over the number just rendered.
            e.Handled = True
        End If
    End Sub

    Private Sub menuMainFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuMainFileExit.Click
        'アプリケーションの終了
        Application.Exit()
    End Sub


    Private Sub menuMainEditADConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuMainEditADConnect.Click
        ' The menu items and the toolbar buttons share one routine each, so a change to GetADList
        ' or SaveCsvData affects both entry points.
        GetADList()
    End Sub

    Private Sub menuMainEditSaveAsCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuMainEditSaveAsCsv.Click
        SaveCsvData()
    End Sub

    Private Sub menuMainHelpVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuMainHelpVersion.Click
        MessageBox.Show("ADUserListMaker(ActiveDirectory内のユーザーリスト作成)" + _
                        vbNewLine + vbNewLine + "バージョン 1.0.0" + vbNewLine + vbNewLine + "Copyright Sample Works", _
                        strMsgTitle, MessageBoxButtons.OK)

    End Sub

    'ツールバーADConnect押下
    Private Sub toolADConnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolADConnect.Click
        GetADList()
    End Sub

    'ツールバーsaveAsCsv押下
    Private Sub toolSaveAsCsv_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolSaveAsCsv.Click
        SaveCsvData()
    End Sub
    'ADからユーザー一覧を取得する
    Public Sub GetADList()
        ' The directory search below blocks the UI thread, so DoEvents is called right after each
        ' status change to make it visible before the wait begins.
        statusLab.Text = "認証サーバに接続しています…"
        Application.DoEvents()
        ' Any failure in binding, searching or reading attributes falls through to the single
        ' Catch, which reports the message and leaves the previous grid contents bound.
        Try
            ' 認証ドメイン取得
            Dim strAuthDomain As String = System.Environment.UserDomainName
            ' LDAPサーバーのURL
            Dim strLdapUrl As String = "LDAP://" & strAuthDomain
            'セッション
            Dim dReader As New System.DirectoryServices.DirectoryEntry(strLdapUrl)
            '検索クラスの生成時に指定する
            Dim searcher As New System.DirectoryServices.DirectorySearcher(dReader)
            '検索条件を指定してサーチする
            'objectCategory=Person objectClass=Userはユーザー/表示名で必要
            'objectClass=Userは無効ユーザーなども含んでしまう
            searcher.Filter = "(&(objectCategory=Person)(objectClass=User))"
            '一度に取得する件数を増やす
            searcher.PageSize = 1000
            '検索結果をSearchResultCollectionに格納する
            Dim colResult As System.DirectoryServices.SearchResultCollection = searcher.FindAll

            '取得データ格納用DataTable作成
            Dim dtList As New DataTable
            ' The order of these Add calls sets the cell indexes 0 to 31 that SaveCsvData reads,
            ' so adding, removing or reordering a column here shifts every CSV field after it.
            dtList.Columns.Add("ユーザーID")
            dtList.Columns.Add("表示名")
            dtList.Columns.Add("姓")
            dtList.Columns.Add("名")
            dtList.Columns.Add("イニシャル")
            dtList.Columns.Add("説明")
            dtList.Columns.Add("事業所")
            dtList.Columns.Add("電話番号")
            dtList.Columns.Add("その他電話番号")
            dtList.Columns.Add("メール")
            dtList.Columns.Add("Webページ")
            dtList.Columns.Add("その他Webページ")
            dtList.Columns.Add("番地")
            dtList.Columns.Add("私書箱")
            dtList.Columns.Add("市区町村")
            dtList.Columns.Add("都道府県")
            dtList.Columns.Add("郵便番号")
            dtList.Columns.Add("国コード")
            dtList.Columns.Add("自宅")
            dtList.Columns.Add("ポケットベル")
            dtList.Columns.Add("その他のポケットベル")
            dtList.Columns.Add("携帯電話")
            dtList.Columns.Add("その他の携帯電話")
            dtList.Columns.Add("FAX")
            dtList.Columns.Add("その他のFAX")
            dtList.Columns.Add("IP電話")
            dtList.Columns.Add("その他のIP電話")
            dtList.Columns.Add("メモ話")
            dtList.Columns.Add("役職")
            dtList.Columns.Add("部署")
            dtList.Columns.Add("会社")
            dtList.Columns.Add("上司")


            statusLab.Text = "ユーザーデータを取得しています…"
            Application.DoEvents()
            '実行前にプログレスバー準備
            statusProgress.Minimum = 1
            ' With no results, Maximum becomes 0, which pulls Minimum down to 0, so Value starts
            ' at Minimum.
            statusProgress.Maximum = colResult.Count
            statusProgress.Step = 1
            ' Value is set only after Minimum and Maximum, so it stays inside the range even when
            ' Maximum is 0.
            statusProgress.Value = statusProgress.Minimum
            statusProgress.Visible = True
            Application.DoEvents()

            '取得した件数分ループ
            For Each resResult As System.DirectoryServices.SearchResult In colResult
                '取得データ格納用の行を作成
                Dim drRow As DataRow
                ' NewRow only creates a row with this table's schema; it becomes part of the table
                ' at Rows.Add after all fields are set.
                drRow = dtList.NewRow

                'DirectoryEntryに変換する
                Dim dentry As System.DirectoryServices.DirectoryEntry = resResult.GetDirectoryEntry()
                'データ取得
                drRow("ユーザーID") = dentry.Properties("samAccountName").Value
                ' Single-valued attributes are read through Value, which yields the one stored
                ' value; attributes that can hold several values go through JoinValues instead.
                drRow("表示名") = dentry.Properties("displayname").Value
                drRow("姓") = dentry.Properties("sn").Value
                drRow("名") = dentry.Properties("givenName").Value
                drRow("イニシャル") = dentry.Properties("initials").Value
                drRow("説明") = dentry.Properties("description").Value
                drRow("事業所") = dentry.Properties("physicalDeliveryOfficeName").Value
                drRow("電話番号") = dentry.Properties("telephoneNumber").Value
                ' For example, two other phone numbers "03-1111" and "03-2222" become the single
                ' cell "03-1111;03-2222", and a user with none gets an empty string.
                drRow("その他電話番号") = JoinValues(dentry.Properties("otherTelephone"))
                drRow("メール") = dentry.Properties("mail").Value
                drRow("Webページ") = dentry.Properties("wWWHomePage").Value
                drRow("その他Webページ") = JoinValues(dentry.Properties("url"))
                drRow("番地") = dentry.Properties("streetAddress").Value
                drRow("私書箱") = JoinValues(dentry.Properties("postOfficeBox"))
                drRow("市区町村") = dentry.Properties("l").Value
                drRow("都道府県") = dentry.Properties("st").Value
                drRow("郵便番号") = dentry.Properties("postalCode").Value
                drRow("国コード") = dentry.Properties("countryCode").Value
                drRow("自宅") = dentry.Properties("homePhone").Value
                drRow("ポケットベル") = dentry.Properties("pager").Value
                drRow("その他のポケットベル") = JoinValues(dentry.Properties("otherPager"))
                drRow("携帯電話") = dentry.Properties("mobile").Value
                drRow("その他の携帯電話") = JoinValues(dentry.Properties("otherMobile"))
                drRow("FAX") = dentry.Properties("facsimileTelephoneNumber").Value
                drRow("その他のFAX") = JoinValues(dentry.Properties("otherFacsimileTelephoneNumber"))
                drRow("IP電話") = dentry.Properties("ipPhone").Value
                drRow("その他のIP電話") = JoinValues(dentry.Properties("otheripPhone"))
                drRow("メモ話") = dentry.Properties("info").Value
                drRow("役職") = dentry.Properties("title").Value
                drRow("部署") = dentry.Properties("department").Value
                drRow("会社") = dentry.Properties("company").Value
                ' In the directory schema, manager holds the distinguished name of the manager's
                ' entry, so this cell shows that path rather than a person's display name.
                drRow("上司") = dentry.Properties("manager").Value

                '取得データをデータテーブルに追加
                dtList.Rows.Add(drRow)

                'プログレスバー1ステップ進める
                statusProgress.PerformStep()

            Next

            ' The result collection is disposed only after the loop, because enumerating it needs
            ' it open; the searcher and root entry are released after it.
            colResult.Dispose()
            searcher.Dispose()
            dReader.Close()

            'データグリッドビューにデータセット
            dgvADList.DataSource = dtList
            ' The table is bound only after every row is added, so the grid refreshes once instead
            ' of once per user.
            statusProgress.Visible = False

            statusLab.Text = "ユーザーリストの取得が完了しました。"
            Application.DoEvents()

        Catch ex As Exception
            ' On failure the progress bar is hidden so a partly filled bar is not left on screen.
            MessageBox.Show(ex.Message, strMsgTitle, MessageBoxButtons.OK)
            statusProgress.Visible = False
            statusLab.Text = "認証サーバからのデータ取得に失敗しました。"
            Application.DoEvents()
        End Try
    End Sub

    '取得データをCSVファイルとして保存
    Public Sub SaveCsvData()
        'データがなければリターンして終了
        If (dgvADList.Rows.Count = 0) Then
            ' With no rows there is nothing to save, so the save dialog is never shown.
            Exit Sub
        End If


        ' The whole CSV text is built in memory first and written in one call, so the file is
        ' opened only after conversion has finished.
        Dim strWrite As New StringBuilder
        'SaveFileDialog表示
        If sfdCsvFile.ShowDialog() = DialogResult.OK Then
            statusLab.Text = "CSVデータに変換しています…"
            Application.DoEvents()

            'プログレスバー準備
            statusProgress.Minimum = 1
            ' The empty-grid check above keeps Maximum at least 1, so Maximum never drops below
            ' Minimum here; with one row, Minimum, Maximum and Value are all 1.
            statusProgress.Maximum = dgvADList.Rows.Count
            statusProgress.Step = 1
            statusProgress.Value = 1
            statusProgress.Visible = True
            Application.DoEvents()

            'データグリッドビューからデータを取り出し、csvデータを作成
            Dim i As Integer
            ' Only data rows are emitted; no header line with the column names is written.
            For i = 0 To dgvADList.Rows.Count - 1

                ' Every field passes through CsvField and fields are joined with commas, so a
                ' value containing a comma or line break still parses as one field; each record
                ' ends with CR LF.
                strWrite.Append(CsvField(dgvADList.Rows(i).Cells(0).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(1).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(2).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(3).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(4).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(5).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(6).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(7).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(8).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(9).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(10).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(11).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(12).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(13).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(14).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(15).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(16).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(17).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(18).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(19).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(20).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(21).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(22).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(23).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(24).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(25).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(26).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(27).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(28).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(29).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(30).Value) & "," & _
                                CsvField(dgvADList.Rows(i).Cells(31).Value) & vbCrLf)

                'プログレスバー1ステップ進める
                statusProgress.PerformStep()
            Next

            ' A file that can't be opened or written (in use, read-only, disk full) lands in the
            ' Catch, as in GetADList.
            Try
                ' False overwrites an existing file; code page 932 (Shift_JIS) is used, so characters
                ' outside that code page are not kept as they are.
                '保存先ファイルオープン
                Using swResult As New StreamWriter(sfdCsvFile.FileName, False, Encoding.GetEncoding(932))
                    ' This status text is set after the file has opened, so an open failure goes
                    ' straight to the Catch without showing it.
                    statusLab.Text = "CSVファイルに保存しています…"
                    Application.DoEvents()

                    'csvデータを書き込み
                    swResult.Write(strWrite.ToString)
                    'ファイルクローズ
                End Using
                ' Reached only after Using has closed the writer, so the success message appears
                ' once the data is flushed to disk.
                statusProgress.Visible = False

                statusLab.Text = "CSVファイルへの保存が完了しました。"
                Application.DoEvents()

            Catch ex As Exception
                ' Conversion has already finished at this point, so only the write step failed;
                ' the grid data is unchanged and the save can be retried.
                MessageBox.Show(ex.Message, strMsgTitle, MessageBoxButtons.OK)
                statusProgress.Visible = False
                statusLab.Text = "CSVファイルへの保存に失敗しました。"
                Application.DoEvents()
            End Try
        End If
    End Sub

    '複数の値を持つ属性は、値を「;」でつないだ文字列にする
    Private Function JoinValues(ByVal values As System.DirectoryServices.PropertyValueCollection) As String
        ' The array's upper bound is Count - 1, so an empty collection gives an array of length 0,
        ' and String.Join then returns an empty string.
        Dim arrValues(values.Count - 1) As Object
        ' Copying into an Object array lets String.Join call ToString on each value, whatever its
        ' stored type.
        values.CopyTo(arrValues, 0)
        Return String.Join(";", arrValues)
    End Function

    'カンマ・ダブルクォート・改行を含む値は、ダブルクォートを二重にして全体をダブルクォートで囲む
    Private Function CsvField(ByVal value As Object) As String
        ' A grid cell left unset by the DataTable holds DBNull, whose ToString is an empty string,
        ' so missing attributes become empty fields.
        Dim strValue As String = value.ToString
        ' Quoting is needed only when the value contains a separator, a quote or a line break; all
        ' other values pass through unchanged.
        If strValue.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then
            Return strValue
        End If
        ' For example, a,b becomes "a,b", and say "hi" becomes "say ""hi""", which a CSV reader
        ' turns back into the original text.
        Return """" & strValue.Replace("""", """""") & """"
    End Function
End Class
