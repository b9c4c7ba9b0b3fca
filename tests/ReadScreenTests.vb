Imports System.Reflection
Imports ETCReborn

''' <summary>
''' Tests the read screen's grid with rows written straight into the database. The form's private
''' GridView and SumView are invoked by reflection to redraw it as the end of a read would. The test
''' then checks the drivers and totals, marks rows by double-click, and changes a row's driver
''' through the combo cell.
''' </summary>
<Collection("UI")>
Public Class ReadScreenTests

    ''' <summary>
    ''' Grid column indexes used by the marks and the driver column.
    ''' </summary>
    Private Const ColDriver As Integer = 8, ColDemandOther As Integer = 17, ColPayment As Integer = 18

    <Fact>
    Public Sub ReadRowsShowWithMarksDriverChangeAndSums()
        Fixture.ResetAppFolder()
        Using d As New Dialogs
            StartBehindLogin(d)
            AddDriver(d, "山田", "12", "1111")
            AddDriver(d, "佐藤", "5", "2222")
            ' Stored before the screen opens, so it is not one of this read's rows. Its 9000 stays
            ' out of the grid and the totals.
            AddRow(Today.AddDays(-5), "12", 9000, "****1111")
            OpenForm(Of MainForm).ETCReadButton.PerformClick()
            Dim r = OpenForm(Of ETCReadForm)()
            ' Rows that this read stores, then the grid and totals as the end of a read shows them.
            AddRow(Today.AddDays(-1), "12", 1000, "****1111")
            AddRow(Today, "5", 2000, "****2222")
            For Each name In {"GridView", "SumView"}
                GetType(ETCReadForm).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(r, Nothing)
            Next

            Assert.Equal("山田|佐藤", ColumnValues(r.DataGrid, ColDriver))
            ' Company and overall totals are 1000 + 2000 = 3000, leaving out the earlier 9000 row.
            Assert.Equal(3000D.ToString("C"), r.CompanyTollText.Text)
            Assert.Equal(3000D.ToString("C"), r.TotalTollText.Text)

            ' Row 0 (1000) is marked in the demand-other column and row 1 (2000) in the payment
            ' column. The sums below split into 1000 and 2000.
            DoubleClickCell(r.DataGrid, ColDemandOther, 0)
            DoubleClickCell(r.DataGrid, ColPayment, 1)
            DoubleClickCell(r.DataGrid, 1, 1) ' A double-click outside the mark columns writes nothing.
            ' Column 0 holds the row's No key in ETCData.
            Dim first = CLng(r.DataGrid(0, 0).Value), second = CLng(r.DataGrid(0, 1).Value)
            Assert.Equal(3L, Scalar("SELECT DemandType FROM ETCData WHERE [No]=" & first))
            Assert.Equal(1L, Scalar("SELECT PaymentType FROM ETCData WHERE [No]=" & second))
            Assert.Equal(1000D.ToString("C"), r.OtherTollText.Text)
            Assert.Equal(2000D.ToString("C"), r.PaymentTollText.Text)

            ' Row 1 showed 佐藤 through card 2222. Choosing 山田 must write the new name to the
            ' database.
            ChooseInCell(r.DataGrid, ColDriver, 1, "山田")
            Assert.Equal("山田", Scalar("SELECT DriverName FROM ETCData WHERE [No]=" & second))
            Assert.Empty(d.Messages)
        End Using
    End Sub

End Class
