Imports ETCReborn

<Collection("UI")>
Public Class ReportTests

    ''' <summary>
    ''' Three rows on the first three days of the current month: vehicle 12 twice (1000 and 3000) on
    ''' card 1111, and vehicle 5 once on card 2222. Only 山田 is registered, against vehicle 12.
    ''' </summary>
    Private Shared Sub AddMonthRows(d As Dialogs)
        Dim first As New Date(Today.Year, Today.Month, 1)
        AddDriver(d, "山田", "12", "1111")
        AddRow(first, "12", 1000, "****1111")
        AddRow(first.AddDays(1), "5", 2000, "****2222")
        AddRow(first.AddDays(2), "12", 3000, "****1111")
    End Sub

    ''' <summary>The report window the last print opened, closed after it is read.</summary>
    Private Shared Function Printed() As String
        Dim w = OpenForm(Of ReportWindow)()
        Dim rows = CType(w.Grid.DataSource, DataTable)
        ' Builds title|layout file|items|row count. The common key prefix is stripped so that
        ' items compare by short names such as DateText.
        Dim text = String.Join("|", w.Text, w.LayoutFile, String.Join(",", w.Items.Select(Function(i) i.Key.Replace("レポート1.セクション1.", "") & "=" & i.Value)), rows.Rows.Count)
        w.Dispose()
        Return text
    End Function

    <Fact>
    Public Sub SearchPrintListsSearchedRowsInTheLayoutOfTheIndicationSetting()
        Fixture.ResetAppFolder()
        Using d As New Dialogs
            StartBehindLogin(d)
            AddMonthRows(d)
            OpenForm(Of MainForm).ETCSearchButton.PerformClick()
            Dim s = OpenForm(Of ETCSearchForm)()
            s.StartDatePicker.Value = New Date(Today.Year, Today.Month, 1)
            s.EndDatePicker.Value = Today
            s.VehicleNoCombo.Text = "12"
            s.VehicleNoSearchButton.PerformClick()
            ' The expected period is read from the pickers as the vehicle search ran, before the
            ' date is moved below.
            Dim range = "(" & s.StartDatePicker.Value.ToLongDateString() & "～" & s.EndDatePicker.Value.ToLongDateString() & ")"

            ' A date moved without a new search leaves the printout's period as searched.
            s.StartDatePrevButton.PerformClick()
            s.ReportButton.PerformClick()
            ' Two rows, because the vehicle 12 search keeps the 1000 and 3000 trips and drops the
            ' vehicle 5 trip.
            Assert.Equal("利用履歴一覧表|SearchList.wfd|DateText=" & range & ",SearchText=車番：  12,DemandOriginal=車番：  12|2", Printed())

            ' Only the setting changes here, with no new search, yet the next print uses a
            ' different layout file.
            ETCReborn.Settings.Instance.IndicationViewType = IndicationViewTypes.View_Disable
            s.ReportButton.PerformClick()
            Assert.Contains("|SearchList_Indic_Disable.wfd|", Printed())
            Assert.Empty(d.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TotalsPrintsDriverAndVehicleTotalsAndDetailLists()
        Fixture.ResetAppFolder()
        Using d As New Dialogs
            StartBehindLogin(d)
            AddMonthRows(d)
            OpenForm(Of MainForm).DriverTotalButton.PerformClick()
            Dim t = OpenForm(Of DriverTotalForm)()
            ' The period is taken from the pickers as the form opened, before any date is moved.
            Dim range = "(" & t.StartDatePicker.Value.ToLongDateString() & "～" & t.EndDatePicker.Value.ToLongDateString() & ")"
            t.ReportButton.PerformClick()
            ' Two rows. This first print uses the ALL layout, unlike the DriverTotalList.wfd
            ' layout the toll view prints below.
            Assert.Equal("乗務員別集計表|DriverTotalALLList.wfd|DateText=" & range & ",NameLabel=乗務員,TitleText=【乗務員別集計表】|2", Printed())
            t.CloseButton.PerformClick()

            OpenForm(Of MainForm).VehicleTotalButton.PerformClick()
            ' The vehicle button opens another DriverTotalForm, so the same variable now holds the
            ' new window.
            t = OpenForm(Of DriverTotalForm)()
            t.TotalViewTollRadio.PerformClick()
            ' A month moved without a new search leaves the printout's period as searched.
            t.DatePrevButton.PerformClick()
            t.ReportButton.PerformClick()
            ' The printed period equals the one read from the driver form, so both forms open on
            ' the same range.
            Assert.Equal("車番別集計表|DriverTotalList.wfd|DateText=" & range & ",NameLabel=車番,TitleText=【車番別集計表】|2", Printed())

            ' Column 1 of row 1 is vehicle 12 in the 5|12 order, so its two trips open as the
            ' detail list.
            CellDoubleClick(t.DataGrid, 1, 1)
            t.ReportButton.PerformClick()
            Assert.Equal("車番別利用履歴明細表|DriverDetailList.wfd|DateText=" & range & ",NameText=車番：  12,TitleText=【車番別利用履歴明細表】|2", Printed())
            Assert.Empty(d.Messages)
        End Using
    End Sub

End Class
