Imports ETCReborn

<Collection("UI")>
Public Class TotalTests

    ' Grid columns of DriverTotalForm's views.
    Private Const AllName As Integer = 1, AllCompanyToll As Integer = 8, AllCompanyRate As Integer = 9, AllTotalToll As Integer = 20
    Private Const TollTotal As Integer = 2
    ''' <summary>
    ''' Detail-list columns, shown after double-clicking a name. Column 5 there holds the vehicle
    ''' number, as the vehicle test reads it.
    ''' </summary>
    Private Const DetailDriver As Integer = 6, DetailDemand As Integer = 14, DetailPayment As Integer = 17

    Private Shared Sub AddMonthRows(d As Dialogs)
        Dim first As New Date(Today.Year, Today.Month, 1)
        AddDriver(d, "山田", "12", "1111")
        AddDriver(d, "佐藤", "5", "2222")
        AddRow(first, "12", 1000, "****1111")
        AddRow(first.AddDays(1), "5", 2000, "****2222")
        AddRow(first.AddDays(2), "12", 3000, "****1111")
        ' Unlike the report tests, both drivers are registered here, and one 9000 row lands last
        ' month, outside this month's totals.
        AddRow(first.AddMonths(-1), "12", 9000, "****1111")
    End Sub

    <Fact>
    Public Sub DriverTotalsAllAndTollViewsDrillDownMarksDriverChangeAndSums()
        Fixture.ResetAppFolder()
        Using d As New Dialogs
            StartBehindLogin(d)
            AddMonthRows(d)
            OpenForm(Of MainForm).DriverTotalButton.PerformClick()
            Dim t = OpenForm(Of DriverTotalForm)()
            Dim yen = Function(v As Decimal) v.ToString("C")

            ' ALL view of this month, by driver; RegistMeisai stores rows as company-paid.
            Assert.Equal("佐藤|山田", ColumnValues(t.DataGrid, AllName))
            ' 佐藤 has the 2000 trip and 山田 has 1000 + 3000 = 4000. 佐藤 is listed before 山田.
            Assert.Equal("2000|4000", ColumnValues(t.DataGrid, AllTotalToll))
            Assert.Equal("2000|4000", ColumnValues(t.DataGrid, AllCompanyToll))
            Assert.Equal("-20|-20", ColumnValues(t.DataGrid, AllCompanyRate))
            Assert.Equal("3", t.TotalNumberText.Text)
            ' Three trips and 6000 in total, because last month's 9000 row is left out.
            Assert.Equal(yen(6000), t.TotalTollText.Text)

            ' The toll-only view is kept in the settings for the next opening.
            t.TotalViewTollRadio.PerformClick()
            Assert.Equal("2000|4000", ColumnValues(t.DataGrid, TollTotal))
            Assert.Equal(TotalFormViewTypes.Toll, ETCReborn.Settings.Instance.TotalFormViewType)
            ' The choice is checked both in memory and in the saved option.config file.
            Assert.Contains("<TotalFormViewType>Toll</TotalFormViewType>", IO.File.ReadAllText(IO.Path.Combine(AppFolder, "option.config")))

            ' Drill down to 山田's trips; mark one, change the driver of the other.
            CellDoubleClick(t.DataGrid, AllName, 1)
            Assert.Equal(2, t.DataGrid.RowCount)
            Dim first = CLng(t.DataGrid(0, 0).Value), second = CLng(t.DataGrid(0, 1).Value)
            CellDoubleClick(t.DataGrid, DetailDemand, 0)
            CellDoubleClick(t.DataGrid, DetailPayment, 0)
            Assert.Equal(1L, Scalar("SELECT DemandType FROM ETCData WHERE [No]=" & first))
            Assert.Equal(1L, Scalar("SELECT PaymentType FROM ETCData WHERE [No]=" & first))
            ' A demand toll of 1000 shows that row 0 is the day-1 trip, so the detail list runs
            ' oldest first.
            Assert.Equal(yen(1000), t.DemandTollText.Text)
            ChooseInCell(t.DataGrid, DetailDriver, 1, "佐藤")
            Assert.Equal("佐藤", Scalar("SELECT DriverName FROM ETCData WHERE [No]=" & second))

            t.DateSearchButton.PerformClick()
            ' After the search, 佐藤 has 2000 + 3000 = 5000 and 山田 only 1000.
            Assert.Equal("5000|1000", ColumnValues(t.DataGrid, TollTotal))
            Assert.Empty(d.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub VehicleTotalsGroupByVehicleInNumberOrder()
        Fixture.ResetAppFolder()
        Using d As New Dialogs
            StartBehindLogin(d)
            AddMonthRows(d)
            OpenForm(Of MainForm).VehicleTotalButton.PerformClick()
            Dim t = OpenForm(Of DriverTotalForm)()
            Assert.Equal("車番別集計表", t.Text)
            ' Numeric order puts 5 before 12, where text order would put 12 first.
            Assert.Equal("5|12", ColumnValues(t.DataGrid, AllName))
            Assert.Equal("2000|4000", ColumnValues(t.DataGrid, AllTotalToll))

            CellDoubleClick(t.DataGrid, AllName, 1)
            ' Row 1 is vehicle 12, and both of its trips show 12.
            Assert.Equal("12|12", ColumnValues(t.DataGrid, 5))

            ' A number stored with leading zeros shows as its value and still opens its trips.
            AddRow(Today, "0007", 700)
            t.DateSearchButton.PerformClick()
            ' 0007 sorts as 7, between 5 and 12, and shows without its leading zeros.
            Assert.Equal("5|7|12", ColumnValues(t.DataGrid, AllName))
            CellDoubleClick(t.DataGrid, AllName, 1)
            ' The detail list shows the number as stored, with its leading zeros.
            Assert.Equal("0007", ColumnValues(t.DataGrid, 5))
        End Using
    End Sub

End Class
