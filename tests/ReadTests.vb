Imports ETCReborn

<Collection("UI")>
Public Class ReadTests

    ''' <summary>
    ''' Grid column indexes of the indication, driver and certificate check columns.
    ''' </summary>
    Private Const ColIndicationTime As Integer = 5, ColIndicationDistance As Integer = 6, ColDriver As Integer = 8, ColCertificate As Integer = 19

    ''' <summary>The read screen, set to the period from the 1st of two months back to today.</summary>
    Private Shared Function OpenRead() As ETCReadForm
        OpenForm(Of MainForm).ETCReadButton.PerformClick()
        Dim r = OpenForm(Of ETCReadForm)()
        ' The first day of the month two months back, e.g. 1 March when today is 15 May.
        r.StartDatePicker.Value = New Date(Today.Year, Today.Month, 1).AddMonths(-2)
        r.EndDatePicker.Value = Today
        Return r
    End Function

    <Fact>
    Public Sub ReadStoresEveryAccountsRowsWithDriversIndicationAndCounts()
        Fixture.ResetAppFolder()
        ' Twenty trips of three months back, for a read of more rows than the grid shows at once.
        Dim cloud = StartCloud(), site = StartSite(Enumerable.Range(1, 20).Select(Function(i) String.Join(vbTab, "corp01", 710000 + i, "M-3/" & i, "08:00", "08:25", "東京", "横浜町田", 1250, 250, 1000, 0, 1, 12, "****1111", "")))
        Try
            Using d As New Dialogs
                StartBehindLogin(d, cloud:=True)
                AddDriver(d, "山田", "12", "1111")
                AddDriver(d, "佐藤", "5", "2222")
                ' A row of corp01 in the period that the site no longer has.
                AddRow(New Date(Today.Year, Today.Month, 1).AddMonths(-2), "12", 500, "****1111", "corp01")
                Dim r = OpenRead()
                r.ReadStartButton.PerformClick()

                ' The nine site rows in the period are new, nothing was stored before, and the 500
                ' row alone is counted as out of sync.
                Assert.Equal("新規読込データ：9件 読込済データ：0件 非同期データ：1件", r.ReadRecordLabel.Text)
                Assert.Equal(9, r.DataGrid.RowCount)
                Assert.Equal(9L, Scalar("SELECT Count(*) FROM ETCData WHERE Fg=0"))
                ' Rows without a matching registered driver show 未登録.
                Assert.Equal("山田|山田|佐藤|山田|未登録|佐藤|未登録|山田|未登録", ColumnValues(r.DataGrid, ColDriver))
                ' Indication from the route API: an exact route, and one found through the ICs of a place.
                Assert.Equal("00:25|19.7", Scalar("SELECT IndicationTime || '|' || IndicationDistance FROM ETCData WHERE CertificateNo='700001'"))
                Assert.Equal("00:33|35", Scalar("SELECT IndicationTime || '|' || IndicationDistance FROM ETCData WHERE CertificateNo='700005'"))
                ' The out-of-sync row is kept with Fg=1 instead of being removed.
                Assert.Equal("1", Scalar("SELECT Fg FROM ETCData WHERE ChargeToll=500").ToString())

                ' One month earlier takes in the twenty older trips: 20 new, 9 already stored, 29
                ' in all.
                r.StartDatePicker.Value = r.StartDatePicker.Value.AddMonths(-1)
                r.ReadStartButton.PerformClick()
                Assert.Equal("新規読込データ：20件 読込済データ：9件 非同期データ：0件", r.ReadRecordLabel.Text)
                ' 29 rows do not all fit, so the grid shows fewer at once.
                Assert.True(r.DataGrid.DisplayedRowCount(False) < 29)

                ' With indication off in the options, the route API is not asked and its columns are hidden.
                ETCReborn.Settings.Instance.IndicationViewType = IndicationViewTypes.View_Disable
                r.ReadStartButton.PerformClick()
                ' All 29 rows are now already stored.
                Assert.Equal("新規読込データ：0件 読込済データ：29件 非同期データ：0件", r.ReadRecordLabel.Text)
                ' The re-read leaves the stored indication of 700001 as empty text, where it held
                ' 00:25 and 19.7 before.
                Assert.Equal("|", Scalar("SELECT IndicationTime || '|' || IndicationDistance FROM ETCData WHERE CertificateNo='700001'"))
                Assert.False(r.DataGrid.Columns(ColIndicationTime).Visible)
                Assert.False(r.DataGrid.Columns(ColIndicationDistance).Visible)
                Assert.Empty(d.Messages)
            End Using
        Finally
            site.Stop()
            cloud.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub WrongPasswordGivesItsMessageAndCancelStopsTheRead()
        Fixture.ResetAppFolder()
        Dim cloud = StartCloud(), site = StartSite()
        Try
            Using d As New Dialogs
                StartBehindLogin(d, cloud:=True)
                ' The cloud's account row is changed directly, so credit01's password no longer
                ' matches what the site accepts.
                Dim cmd As New SqlClient.SqlCommand("UPDATE Nexco SET PassWord='wrong' WHERE UserID='credit01';", Common.CloudCn)
                cmd.ExecuteNonQuery()
                ' The route API out of reach: a proxy that nothing answers, passed by the site.
                Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:9", True)
                Dim r = OpenRead()
                r.ReadStartButton.PerformClick()
                Assert.True(d.Saw("ユーザーID【credit01】のETC利用データの読込に失敗しました。" & Environment.NewLine & "ユーザーIDまたはパスワードに誤りがあります。"))
                ' The label is left empty after the failed account.
                Assert.Equal("", r.ReadRecordLabel.Text)
                ' The seven rows read from the other accounts are stored with "-" for the
                ' indication, since the route API gave nothing.
                Assert.Equal(7L, Scalar("SELECT Count(*) FROM ETCData WHERE IndicationTime='-'"))

                ' Cancel while the first account is read.
                TestData.Execute("DELETE FROM ETCData")
                Dim cancelled As Boolean = False
                ' Clicks cancel once, when the status label first shows 読込中. The flag stops later
                ' text changes from clicking again.
                AddHandler r.ReadStatusLabel.TextChanged, Sub()
                                                              If Not cancelled AndAlso r.ReadStatusLabel.Text.Contains("読込中") Then
                                                                  cancelled = True
                                                                  r.ReadCancelButton.PerformClick()
                                                              End If
                                                          End Sub
                r.ReadStartButton.PerformClick()
                Assert.True(d.Saw("読込を中断しますが、よろしいですか？"))
                ' Nothing from the cancelled read is stored.
                Assert.Equal(0L, Scalar("SELECT Count(*) FROM ETCData"))
                Assert.False(r.ReadCancelButton.Visible)
            End Using
        Finally
            site.Stop()
            cloud.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub CertificateIsIssuedForTheCheckedRowsAndARowTheSiteLacksGivesItsMessage()
        Fixture.ResetAppFolder()
        Dim cloud = StartCloud(), site = StartSite()
        Dim browser = RecordBrowser()
        Try
            Using d As New Dialogs
                StartBehindLogin(d, cloud:=True)
                Dim r = OpenRead()
                ' The read fills ETCData, and the search screen works on those stored rows.
                r.ReadStartButton.PerformClick()
                r.CloseButton.PerformClick()

                OpenForm(Of MainForm).ETCSearchButton.PerformClick()
                Dim s = OpenForm(Of ETCSearchForm)()
                s.StartDatePicker.Value = New Date(Today.Year, Today.Month, 1).AddMonths(-2)
                s.EndDatePicker.Value = Today
                s.DateSearchButton.PerformClick()
                ' Ticks the rows of these statement numbers, asks for their certificate and returns its page.
                Dim issue = Function(numbers As String()) As String
                                For i As Integer = 0 To s.DataGrid.RowCount - 1
                                    s.DataGrid(ColCertificate, i).Value = numbers.Contains(Scalar("SELECT CertificateNo FROM ETCData WHERE [No]=" & CStr(s.DataGrid(0, i).Value)).ToString())
                                Next
                                s.CertificateButton.PerformClick()
                                ' The certificate page is downloaded from the URL the browser was
                                ' given.
                                Return New Net.WebClient With {.Encoding = Text.Encoding.UTF8}.DownloadString(browser())
                            End Function
                ' Two corp01 trips in different months, then a trip of the credit card.
                Dim page = issue({"700001", "700007"})
                Assert.Contains("<h1>利用証明書</h1>", page)
                Assert.Contains("700001", page)
                Assert.Contains("700007", page)
                Assert.Contains("800001", issue({"800001"}))

                ' A stored row whose statement the site does not have.
                AddRow(Today, "12", 500, "****1111", "corp01")
                s.SearchResetButton.PerformClick()
                For i As Integer = 0 To s.DataGrid.RowCount - 1
                    ' Column 13 holds the toll, so only the 500 row is ticked.
                    s.DataGrid(ColCertificate, i).Value = CDec(s.DataGrid(13, i).Value) = 500
                Next
                s.CertificateButton.PerformClick()
                Assert.True(d.Saw("ETC利用データが見つからないため、利用証明書の発行ができませんでした。"))

                ' A login page out of reach gives the connection error.
                d.Messages.Clear()
                ' Nothing listens on port 9, so opening the login page fails.
                ETCReborn.Settings.Instance.LoginURL = "http://127.0.0.1:9/etc/R"
                s.CertificateButton.PerformClick()
                ' One message only, for the connection error.
                Assert.Equal(1, d.Messages.Count)
                Assert.Contains("インターネットに接続されているかご確認ください", d.Messages(0))
            End Using
        Finally
            site.Stop()
            cloud.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub NewsPageShowsAndTopButtonManualsAndShareFolderGoToTheDesktop()
        Fixture.ResetAppFolder()
        Dim site = StartSite()
        Dim browser = RecordBrowser()
        Try
            Using d As New Dialogs
                Dim mdi = StartBehindLogin(d)
                Dim main = OpenForm(Of MainForm)()
                ' The news page is in place as soon as the main screen is open.
                Assert.Equal("お知らせ", main.InfoWeb.Document.Title)
                Assert.Contains("ETC Reborn をご利用いただきありがとうございます。", main.InfoWeb.DocumentText)

                main.NEXCOTOPButton.PerformClick()
                ' The options are unchanged, so the top button opens the default top URL.
                Assert.Equal(Common.TOP_URL_DEFAULT, browser())
                mdi.OperatinonManualMenu.PerformClick()
                Assert.Equal("http://manuals.example/manual/ETCReborn_Manual.pdf", browser())
                mdi.DataShareManualMenu.PerformClick()
                Assert.Equal("http://manuals.example/manual/ETCReborn_DataShare.pdf", browser())

                d.OnDialog = Sub(f)
                                 Dim o = CType(f, OptionForm)
                                 o.OptionTab.SelectedTab = o.NetworkTab
                                 o.NetworkParentRadio.Checked = True
                                 o.NetworkShareButton.PerformClick()
                                 o.Close()
                             End Sub
                mdi.OptionMenu.PerformClick()
                ' The share button hands the parent's app folder itself to the browser.
                Assert.Equal(AppFolder, browser())
            End Using
        Finally
            site.Stop()
        End Try
    End Sub

End Class
