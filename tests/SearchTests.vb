Imports ETCReborn

<Collection("UI")>
Public Class SearchTests

    ''' <summary>
    ''' Grid column indexes of ETCSearchForm's list, used both to read cells and to double-click the
    ''' mark columns.
    ''' </summary>
    Private Const ColVehicleNo As Integer = 7, ColDriver As Integer = 8, ColDemand As Integer = 15, ColPayment As Integer = 18

    <Fact>
    Public Sub SearchByDateVehicleDriverResetSortMarksDriverChangeAndSums()
        Fixture.ResetAppFolder()
        Using d As New Dialogs
            StartBehindLogin(d)
            AddDriver(d, "山田", "12", "1111")
            AddDriver(d, "佐藤", "5", "2222")
            AddRow(Today.AddDays(-3), "12", 1000, "****1111")
            AddRow(Today.AddDays(-2), "5", 2000, "****2222")
            AddRow(Today.AddDays(-1), "12", 3000, "****1111")
            ' Three months back falls outside the last-month range the reset shows, so this 9000
            ' row never enters the first sums.
            AddRow(Today.AddMonths(-3), "12", 9000, "****1111")

            OpenForm(Of MainForm).ETCSearchButton.PerformClick()
            Application.DoEvents()
            Dim s = OpenForm(Of ETCSearchForm)()
            ' Currency text in the current culture, matching the form's total boxes as the asserts
            ' compare them.
            Dim yen = Function(v As Decimal) v.ToString("C")

            ' Reset (on show): the last month, newest first.
            Assert.Equal("12|5|12", ColumnValues(s.DataGrid, ColVehicleNo))
            Assert.Equal("山田|佐藤|山田", ColumnValues(s.DataGrid, ColDriver))
            Assert.Equal("3", s.TotalNumberText.Text)
            Assert.Equal(yen(6000), s.TotalTollText.Text)
            ' AddRow stores the original charge as 1.25 times the toll: 6000 × 1.25 = 7500.
            Assert.Equal(yen(7500), s.TotalOriginalText.Text)

            s.VehicleNoCombo.Text = "12"
            s.VehicleNoSearchButton.PerformClick()
            ' Vehicle 12 keeps the 1000 and 3000 rows, giving count 2 and toll 4000.
            Assert.Equal("2", s.TotalNumberText.Text)
            Assert.Equal(yen(4000), s.TotalTollText.Text)

            s.DriverCombo.Text = "佐藤"
            s.DriverSearchButton.PerformClick()
            Assert.Equal("5", ColumnValues(s.DataGrid, ColVehicleNo))

            ' The range from 3 days back to 2 days back returns both of its rows, vehicle 12 and
            ' vehicle 5, so the earlier driver filter does not carry over.
            s.StartDatePicker.Value = Today.AddDays(-3)
            s.EndDatePicker.Value = Today.AddDays(-2)
            s.DateSearchButton.PerformClick()
            ' The date search keeps the current order (newest first after the reset).
            Assert.Equal(Today.AddDays(-2).ToString("yy/MM/dd") & "|" & Today.AddDays(-3).ToString("yy/MM/dd"), ColumnValues(s.DataGrid, 1))

            ' Sorting by vehicle number descending is kept by the next search.
            s.SearchResetButton.PerformClick()
            ' Descending by value puts 12 before 5. Sorted as text, 5 would come first.
            s.DataGrid.Sort(s.DataGrid.Columns(ColVehicleNo), System.ComponentModel.ListSortDirection.Descending)
            s.DateSearchButton.PerformClick()
            Assert.Equal("12|12|5", ColumnValues(s.DataGrid, ColVehicleNo))

            ' Marks by double-click are stored, and the sums follow them.
            s.SearchResetButton.PerformClick()
            DoubleClickCell(s.DataGrid, ColDemand, 0)
            DoubleClickCell(s.DataGrid, ColPayment, 1)
            DoubleClickCell(s.DataGrid, 1, 1) ' A double-click outside the mark columns writes nothing.
            ' Column 0 holds each row's No key, read as Long to look the row up in ETCData.
            Dim newest = CLng(s.DataGrid(0, 0).Value), middle = CLng(s.DataGrid(0, 1).Value)
            ' SQLite returns integers as 64-bit values, so the expected value is 1L, not 1.
            Assert.Equal(1L, Scalar("SELECT DemandType FROM ETCData WHERE [No]=" & newest))
            Assert.Equal(1L, Scalar("SELECT PaymentType FROM ETCData WHERE [No]=" & middle))
            Assert.Equal("1", s.DemandNumberText.Text)
            ' The demand mark is on the newest row (3000) and the payment mark on the middle row
            ' (2000).
            Assert.Equal(yen(3000), s.DemandTollText.Text)
            Assert.Equal(yen(2000), s.PaymentTollText.Text)

            ' A driver picked in the grid is stored.
            ChooseInCell(s.DataGrid, ColDriver, 0, "佐藤")
            Assert.Equal("佐藤", Scalar("SELECT DriverName FROM ETCData WHERE [No]=" & newest))
            Assert.Empty(d.Messages)
        End Using
    End Sub

End Class
