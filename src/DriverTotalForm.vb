' Shows ETC toll records totalled per driver or per vehicle number over a date range. From a
' totals row the user can drill into that name's records, edit their billing marks and driver, and
' print whichever view is on screen. The form keeps its state in fields: the date filter and its
' text, the name filter used by the detail view, the current view type, and one report ORDER BY
' string per view. Load and the search button build a totals grid and then call SumView; a
' double-click on a totals row switches to the detail grid. Double-clicks and combo edits in the
' detail grid write straight to ETCData and refresh the summary. Grid sorting only records SQL
' order strings, which ReportButton_Click reuses so the printed report follows what is on screen.
Imports System.Data.OleDb

Public Class DriverTotalForm

    ''' <summary>
    ''' Says which grid is showing. CellFormatting, CellPainting, Sorted, CellDoubleClick and the
    ''' report all branch on it, so it must be set before the matching grid builder runs.
    ''' </summary>
    Private Enum ViewTypes
        Total_ALL = 0
        Total_Toll = 1
        Detail = 2
    End Enum

    ''' <summary>
    ''' Chooses whether rows are grouped by ETCData.DriverName or by the value of ETCData.VehicleNo.
    ''' The default, Driver (0), applies when the caller sets nothing.
    ''' </summary>
    Public Enum FormTypes
        Driver = 0
        VehileNo = 1
    End Enum

    ''' <summary>
    ''' Column positions in the detail grid. They follow the SELECT order in GridView_Detail, so
    ''' adding or moving a field in that query means renumbering here. Demand through Payment hold
    ''' the 式1 to 式4 marks.
    ''' </summary>
    Private Enum Col_Detail
        No = 0
        LandingDate = 1
        DepartTime = 2
        LandingTime = 3
        RequiredTime = 4
        VehicleNo = 5
        DriverName = 6
        CardNo = 7
        Departure = 8
        Landing = 9
        ChargeOriginal = 10
        ChargeDiscount = 11
        ChargeToll = 12
        VehicleType = 13
        Demand = 14
        Demand_Company = 15
        Demand_Other = 16
        Payment = 17
        Remarks = 18

    End Enum

    ''' <summary>
    ''' Positions in the full totals grid, matching the SELECT order in GridView_Total_ALL. Position
    ''' 0, named No here, holds the per-group record count TotalNumber, which is hidden. Name is 1
    ''' here and in Col_Total_Toll, and CellDoubleClick reads column 1 directly.
    ''' </summary>
    Private Enum Col_Total_ALL
        No = 0
        Name = 1
        DemandOriginal = 2
        DemandDiscount = 3
        DemandToll = 4
        DemandRate = 5
        CompanyOriginal = 6
        CompanyDiscount = 7
        CompanyToll = 8
        CompanyRate = 9
        OtherOriginal = 10
        OtherDiscount = 11
        OtherToll = 12
        OtherRate = 13
        PaymentOriginal = 14
        PaymentDiscount = 15
        PaymentToll = 16
        PaymentRate = 17
        TotalOriginal = 18
        TotalDiscount = 19
        TotalToll = 20
        TotalRate = 21
    End Enum

    ''' <summary>
    ''' Positions in the toll-only totals grid, matching the SELECT order in GridView_Total_Toll.
    ''' Position 0 is again the hidden record count.
    ''' </summary>
    Private Enum Col_Total_Toll
        No = 0
        Name = 1
        TotalToll = 2
        DemandToll = 3
        CompanyToll = 4
        OtherToll = 5
        PaymentToll = 6
    End Enum

    ''' <summary>
    ''' SQL condition fragments for the selected name. GridView_Detail sets them and the search
    ''' button clears them, and at most one of them is non-empty. SumView and the detail report
    ''' append them to their WHERE clauses.
    ''' </summary>
    Private m_search_VehicloNo As String
    Private m_search_Driver As String
    ''' <summary>
    ''' WHERE fragment for the landing date range. It is rebuilt only by Form_Initialize and
    ''' DateSearchButton_Click, so moving the pickers alone does not change it.
    ''' </summary>
    Private m_search_Date As String
    ''' <summary>
    ''' Readable form of the same range, passed to every report header.
    ''' </summary>
    Private m_search_DateText As String
    Private m_ViewType As ViewTypes = ViewTypes.Total_ALL
    ''' <summary>
    ''' Name text of the totals row last double-clicked, used as the detail report's heading.
    ''' </summary>
    Private m_SelectDetail As String
    ''' <summary>
    ''' ORDER BY clauses for the report queries, one per view. Load and the search button reset
    ''' them, and DataGrid_Sorted overwrites them. The grids themselves are loaded in fixed orders
    ''' and sorted in memory afterwards.
    ''' </summary>
    Private m_sort_Detail As String
    Private m_sort_Total_Toll As String
    Private m_sort_Total_ALL As String

    ''' <summary>
    ''' Editing control of the driver combo. EditingControlShowing captures it with the record
    ''' number in its Tag, and CellEndEdit consumes it. Nothing means no driver edit is pending.
    ''' </summary>
    Dim dataGridViewComboBox As DataGridViewComboBoxEditingControl = Nothing


    ''' <summary>
    ''' Runs after the caller has set FormType. Initialization has to come first, because it fills
    ''' m_search_Date, which the grid builders and SumView read.
    ''' </summary>
    Private Sub DriverTotalForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Form_Initialize()

        ' Default report orders: the detail by date, time and vehicle, and the totals by name. For
        ' vehicles the number is padded with format 0000 so that text order equals numeric order;
        ' for example 12 becomes 0012 and sorts before 105 (0105).
        m_sort_Detail = "ETCData.LandingDate, ETCData.LandingTime, ETCData.VehicleNo"

        If m_FormType = FormTypes.VehileNo Then
            m_sort_Total_Toll = "format(ETCData.VehicleNo,""0000"")"
            m_sort_Total_ALL = " format(ETCData.VehicleNo,""0000"")"
        Else
            m_sort_Total_Toll = "ETCData.DriverName"
            m_sort_Total_ALL = "ETCData.DriverName"
        End If

        ' The saved view type picks the first grid: Toll means toll-only, anything else the full
        ' view.
        If Settings.Instance.TotalFormViewType = TotalFormViewTypes.Toll Then
            m_ViewType = ViewTypes.Total_Toll
            GridView_Total_Toll()
        Else
            m_ViewType = ViewTypes.Total_ALL
            GridView_Total_ALL()
        End If

        ' The summary boxes are filled after the grid. With no name filter set yet, they cover
        ' every record in the range.
        SumView()
        DataGrid.Focus()
    End Sub

    ''' <summary>
    ''' Sets the captions for the form type, preselects the current calendar month and builds the
    ''' first date filter from it. In a 30-day month, the end picker becomes the first of the next
    ''' month minus one day, which is day 30.
    ''' </summary>
    Private Sub Form_Initialize()

        If m_FormType = FormTypes.VehileNo Then
            Me.Text = "車番別集計表"
            Me.MessageLabel.Text = "検索後、車番をダブルクリックすると、個別の明細を表示します"
        Else
            Me.Text = "乗務員別集計表"
            Me.MessageLabel.Text = "検索後、乗務員をダブルクリックすると、個別の明細を表示します"
        End If
        StartDatePicker.Value = New Date(Date.Today.Year, Date.Today.Month, 1)
        EndDatePicker.Value = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(1).AddDays(-1)
        ' Both bounds are inclusive and quoted as yy/MM/dd text. The slash in a custom format is
        ' the current culture's date separator, so the text follows the machine's culture.
        m_search_Date = "((ETCData.LandingDate)>= '" & StartDatePicker.Value.ToString("yy/MM/dd") & "') AND ((ETCData.LandingDate)<= '" & EndDatePicker.Value.ToString("yy/MM/dd") & "' )"
        m_search_DateText = "(" & StartDatePicker.Value.ToLongDateString() & "～" & EndDatePicker.Value.ToLongDateString() & ")"

        Common.EnableDoubleBuffering(DataGrid)

        ' Setting Checked in code raises CheckedChanged but not Click. The view handler therefore
        ' does not run here, and Load builds the grid only once.
        If Settings.Instance.TotalFormViewType = TotalFormViewTypes.Toll Then
            TotalViewTollRadio.Checked = True
        Else
            TotalViewALLRadio.Checked = True
        End If

        Common.MDIForm_SizeAjust(Me)
    End Sub

    ''' <summary>
    ''' Moves the range one month back without searching; the user still has to press the search
    ''' button. Start becomes the first day of the month before its own month. End becomes the first
    ''' of its month minus a day, so an end on day 20 becomes the last day of the preceding month.
    ''' </summary>
    Private Sub DatePrevButton_Click(sender As Object, e As EventArgs) Handles DatePrevButton.Click
        StartDatePicker.Value = New Date(StartDatePicker.Value.Year, StartDatePicker.Value.Month, 1).AddMonths(-1)
        EndDatePicker.Value = New Date(EndDatePicker.Value.Year, EndDatePicker.Value.Month, 1).AddDays(-1)
    End Sub

    ''' <summary>
    ''' Moves one month forward in the same way. Start goes to the first of the next month. End goes
    ''' to the first of its month plus two months minus a day, which is the last day of the
    ''' following month.
    ''' </summary>
    Private Sub DateNextButton_Click(sender As Object, e As EventArgs) Handles DateNextButton.Click
        StartDatePicker.Value = New Date(StartDatePicker.Value.Year, StartDatePicker.Value.Month, 1).AddMonths(1)
        EndDatePicker.Value = New Date(EndDatePicker.Value.Year, EndDatePicker.Value.Month, 1).AddMonths(2).AddDays(-1)
    End Sub

    ''' <summary>
    ''' Loads every record for one driver or vehicle in the current date range into the grid. It
    ''' replaces the generated DriverName column with an editable combo, and stores the name filter
    ''' for SumView and the detail report.
    ''' </summary>
    Private Sub GridView_Detail(SelectName As String)
        Dim Sql As String = ""
        Dim DA As OleDbDataAdapter
        Dim DT As DataTable

        ' Doubling single quotes lets a name that contains an apostrophe sit inside the quoted SQL
        ' literals below.
        SelectName = Replace(SelectName, "'", "''")

        ' The condition is built in the same order as SumView's: Fg, then the date, then the name.
        Sql = "((ETCData.Fg)=0)"

        If m_search_Date <> "" Then
            Sql &= " AND" & m_search_Date
        End If

        ' A vehicle is matched by Val on both sides, so stored text 0012 and a selected 12 both
        ' give 12 and match. The totals grid shows Val values, so this is what ties a totals row
        ' to its records.
        If m_FormType = FormTypes.VehileNo Then
            Sql &= " AND((Val(ETCData.VehicleNo))= Val('" & SelectName & "'))"
            m_search_VehicloNo = "((Val(ETCData.VehicleNo))= Val('" & SelectName & "'))"
            m_search_Driver = ""
        Else
            ' A driver is matched by exact DriverName text.
            Sql &= " AND((ETCData.DriverName)= '" & SelectName & "')"
            m_search_VehicloNo = ""
            m_search_Driver = "((ETCData.DriverName) = '" & SelectName & "')"
        End If


        ' The INNER JOIN keeps only records whose VehicleType has a row in VehicleType. The order
        ' here is fixed; column sorts happen in the grid, and only m_sort_Detail remembers them.
        Sql = "SELECT ETCData.[No], ETCData.LandingDate, " &
                       "ETCData.DepartTime, " &
                       "ETCData.LandingTime," &
                       "ETCData.RequiredTime," &
                       "ETCData.VehicleNo, " &
                       "ETCData.DriverName, " &
                       "ETCData.CardNo, " &
                       " ETCData.Departure,  " &
                       "ETCData.Landing, " &
                       "ETCData.ChargeOriginal, " &
                       "ETCData.ChargeDiscount, " &
                       "ETCData.ChargeToll, " &
                       "VehicleType.VehicleName ,iif(ETCData.DemandType=1,'●') as 式1, " &
                       "iif(ETCData.DemandType=2,'●') as 式2, " &
                       "iif(ETCData.DemandType=3,'●') as 式3, iif(ETCData.PaymentType=1,'▲') as 式4, " &
                        "ETCData.Remarks " &
                       "FROM ETCData INNER JOIN VehicleType ON ETCData.VehicleType = VehicleType.[No] " &
                       "WHERE " & Sql & "  ORDER BY ETCData.LandingDate, ETCData.LandingTime, ETCData.VehicleNo;"
        ' A failing query shows its message and returns, leaving the grid's columns and data as
        ' they were.
        DA = New OleDbDataAdapter(Sql, LocalCn)
        DT = New DataTable
        Try
            DA.Fill(DT)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try
        With Me.DataGrid
            ' Clearing first is needed because the combo column inserted below is not generated
            ' from the data source, so rebinding alone would leave it behind.
            .Columns.Clear()
            .DataSource = DT
            ' Cell selection, unlike the totals views, lets a double-click target the single mark
            ' column that CellDoubleClick toggles.
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            For i = 0 To Me.DataGrid.ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                ' Every column starts read-only. The mark columns change only through
                ' CellDoubleClick, and the driver only through the combo made editable below.
                .Columns(i).ReadOnly = True
                .Columns(i).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            Next
            ' The hidden No column still holds the record key that CellDoubleClick and
            ' EditingControlShowing read from column 0.
            .Columns(Col_Detail.No).Visible = False
            .Columns(Col_Detail.LandingDate).HeaderText = "日付"
            .Columns(Col_Detail.DepartTime).HeaderText = "時間(自)"
            .Columns(Col_Detail.LandingTime).HeaderText = "時間(至)"
            .Columns(Col_Detail.RequiredTime).HeaderText = "所要時間"
            .Columns(Col_Detail.VehicleNo).HeaderText = "車番"
            .Columns(Col_Detail.DriverName).HeaderText = "乗務員名"
            .Columns(Col_Detail.CardNo).HeaderText = "カード番号"
            .Columns(Col_Detail.Departure).HeaderText = "  利用IC(自)"
            .Columns(Col_Detail.Landing).HeaderText = "利用IC(至)"
            .Columns(Col_Detail.ChargeOriginal).HeaderText = "割引前料金"
            .Columns(Col_Detail.ChargeDiscount).HeaderText = "ETC割引額"
            .Columns(Col_Detail.ChargeToll).HeaderText = "通行料金"
            .Columns(Col_Detail.VehicleType).HeaderText = "車種"
            .Columns(Col_Detail.Demand).HeaderText = "請求"
            .Columns(Col_Detail.Demand_Company).HeaderText = "会社負担"
            .Columns(Col_Detail.Demand_Other).HeaderText = "その他"
            .Columns(Col_Detail.Payment).HeaderText = "支払"
            .Columns(Col_Detail.Remarks).HeaderText = "備考"

            ' Amount columns use the currency format of the current culture.
            .Columns(Col_Detail.ChargeOriginal).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Detail.ChargeOriginal).DefaultCellStyle.Format = "c"
            .Columns(Col_Detail.ChargeDiscount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Detail.ChargeDiscount).DefaultCellStyle.Format = "c"
            .Columns(Col_Detail.ChargeToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Detail.ChargeToll).DefaultCellStyle.Format = "c"

            .Columns(Col_Detail.Demand).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col_Detail.Demand_Company).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col_Detail.Demand_Other).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col_Detail.Payment).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(Col_Detail.CardNo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            'コンボボックスに変更する項目
            Dim DrivingDataGridViewCmCol As New DataGridViewComboBoxColumn()
            ' GetDriverTable supplies the combo's list, and its first column is what the combo
            ' shows. A stored name missing from that list raises a grid data error, which
            ' DataGrid_DataError absorbs.
            Dim DirverTable As DataTable = GetDriverTable()
            DrivingDataGridViewCmCol.Items.Clear()
            DrivingDataGridViewCmCol.DataSource = DirverTable
            DrivingDataGridViewCmCol.DataPropertyName = DT.Columns(Col_Detail.DriverName).ColumnName
            DrivingDataGridViewCmCol.Name = "乗務員名"
            ' The drop-down button is drawn only in the current cell; other cells show plain text.
            DrivingDataGridViewCmCol.DisplayStyleForCurrentCellOnly = True

            DrivingDataGridViewCmCol.DisplayMember = DirverTable.Columns(0).ColumnName
            ' The combo column goes in at Col_Detail.DriverName, which pushes the generated
            ' DriverName column one place on, where it is removed. Its Name "乗務員名" is what
            ' CellEndEdit checks before writing.
            .Columns.Insert(Col_Detail.DriverName, DrivingDataGridViewCmCol)
            .Columns.RemoveAt(Col_Detail.DriverName + 1)
            ' The combo is bound to the record's DriverName field; it is named so before the insert
            ' too, since Mono binds a column only when it is added.
            .Columns(Col_Detail.DriverName).DataPropertyName = DT.Columns(Col_Detail.DriverName).ColumnName
            ' This is the only editable column; its edits flow through EditingControlShowing and
            ' CellEndEdit to an UPDATE.
            .Columns(Col_Detail.DriverName).ReadOnly = False
            .Columns(Col_Detail.DriverName).SortMode = DataGridViewColumnSortMode.Automatic

            ' The widths are set after the combo swap, so index DriverName refers to the combo
            ' column.
            .Columns(Col_Detail.LandingDate).Width = 70
            .Columns(Col_Detail.DepartTime).Width = 40
            .Columns(Col_Detail.LandingTime).Width = 40
            .Columns(Col_Detail.RequiredTime).Width = 40
            .Columns(Col_Detail.VehicleNo).Width = 50
            .Columns(Col_Detail.VehicleType).Width = 50
            .Columns(Col_Detail.DriverName).Width = 80
            .Columns(Col_Detail.Demand).Width = 40
            .Columns(Col_Detail.Demand_Company).Width = 40
            .Columns(Col_Detail.Demand_Other).Width = 40
            .Columns(Col_Detail.Payment).Width = 40
            .Columns(Col_Detail.Remarks).Width = 120

            .ColumnHeadersHeight = 50
        End With
    End Sub

    ''' <summary>
    ''' Adjusts display values and row colours. In the detail view, a landing date equal to the row
    ''' above is blanked and a required time of 00:00 is hidden. In the totals views, rows alternate
    ''' white and white smoke and a name that prints as 0 is blanked. Mark colours are then applied
    ''' by column index.
    ''' </summary>
    Private Sub DataGrid_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGrid.CellFormatting
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        If m_ViewType = ViewTypes.Detail Then
            If e.ColumnIndex = Col_Detail.LandingDate Then
                If e.RowIndex >= 0 Then
                    ' Compares raw values rather than formatted text, so the row above still
                    ' counts as having its date even though it is displayed blank. Together with
                    ' CellPainting this groups rows by date.
                    If e.RowIndex = 0 OrElse Not dgv(e.ColumnIndex, e.RowIndex - 1).Value.Equals(e.Value) Then
                    Else
                        e.Value = ""
                        e.FormattingApplied = True
                    End If
                End If
            End If

            If e.ColumnIndex = Col_Detail.RequiredTime Then
                ' Compares the raw value's text, so only a value that prints exactly as 00:00 is
                ' hidden.
                If DataGrid(e.ColumnIndex, e.RowIndex).Value.ToString = "00:00" Then
                    e.Value = ""
                    e.FormattingApplied = True
                End If
            End If
        Else
            ' The colour is set on the row style, so whichever cell is formatted sets it for the
            ' whole row: even indexes white, odd indexes white smoke.
            If e.RowIndex Mod 2 = 0 Then
                dgv.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
            Else
                dgv.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.WhiteSmoke
            End If

            ' Name is column 1 in both total layouts. Val of an empty or non-numeric vehicle
            ' number is 0, so such records group under 0 and their name shows blank.
            If e.ColumnIndex = Col_Total_ALL.Name Or e.ColumnIndex = Col_Total_Toll.Name Then
                If DataGrid(e.ColumnIndex, e.RowIndex).Value.ToString = "0" Then
                    e.Value = ""
                    e.FormattingApplied = True
                End If

            End If

        End If

        ' Row colour precedence for the marks: green for a Demand mark, the plain alternating
        ' colour for a company mark, bisque for an other mark, light blue for a payment mark with
        ' no demand mark, and light grey for a row with no mark at all. Absent marks come from the
        ' database as null, and DBNull.ToString gives an empty string, so they compare equal to
        ' the empty text that CellDoubleClick sets.
        If e.ColumnIndex = Col_Detail.Demand Then
            If e.Value.ToString = "●" Then
                dgv.Rows(e.RowIndex).DefaultCellStyle.BackColor = ColorTranslator.FromOle(RGB(192, 255, 192))
                Exit Sub
            End If
        ElseIf e.ColumnIndex = Col_Detail.Demand_Company Then
            ' A company mark restores the plain alternating colour. This branch leaves the method
            ' whether or not the mark is set, so the grey check below is never reached from this
            ' column.
            If e.Value.ToString = "●" Then
                If e.RowIndex Mod 2 = 0 Then
                    dgv.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                Else
                    dgv.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.WhiteSmoke
                End If
            End If
            Exit Sub
        ElseIf e.ColumnIndex = Col_Detail.Demand_Other Then
            If e.Value.ToString = "●" Then
                dgv.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Bisque
                Exit Sub
            End If
        ElseIf e.ColumnIndex = Col_Detail.Payment Then
            ' The payment colour applies only when no demand column is marked; otherwise the
            ' colour set from those cells stands.
            If e.Value.ToString = "▲" Then
                If dgv(Col_Detail.Demand, e.RowIndex).Value.ToString = "" AndAlso
               dgv(Col_Detail.Demand_Company, e.RowIndex).Value.ToString = "" AndAlso
               dgv(Col_Detail.Demand_Other, e.RowIndex).Value.ToString = "" Then
                    dgv.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightBlue
                    Exit Sub
                End If
            End If
        End If

        ' Each handled cell sets the colour for the whole row. A row with no marks at all, such as
        ' a record whose four mark fields are all null, therefore turns grey from its Demand or
        ' Demand_Other cell.
        If e.ColumnIndex = Col_Detail.Demand OrElse
            e.ColumnIndex = Col_Detail.Demand_Company OrElse
            e.ColumnIndex = Col_Detail.Demand_Other Then
            If dgv(Col_Detail.Demand, e.RowIndex).Value.ToString = "" AndAlso
                dgv(Col_Detail.Demand_Company, e.RowIndex).Value.ToString = "" AndAlso
                dgv(Col_Detail.Demand_Other, e.RowIndex).Value.ToString = "" AndAlso
                dgv(Col_Detail.Payment, e.RowIndex).Value.ToString = "" Then
                dgv.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightGray
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the picker range. It rebuilds the date filter and its text, drops any name filter
    ''' left from a drill-down, resets the report orders, returns to the totals view chosen by the
    ''' radio buttons, and then refreshes the summary.
    ''' </summary>
    Private Sub DateSearchButton_Click(sender As Object, e As EventArgs) Handles DateSearchButton.Click
        Dim StartDate As String = ""
        Dim endDate As String = ""

        Me.Cursor = Cursors.WaitCursor
        StartDate = StartDatePicker.Value.ToString("yy/MM/dd")
        endDate = EndDatePicker.Value.ToString("yy/MM/dd")
        m_search_Date = "((ETCData.LandingDate) >= '" & StartDate & "') AND ((ETCData.LandingDate)<= '" & endDate & "' )"
        m_search_DateText = "(" & StartDatePicker.Value.ToLongDateString() & "～" & EndDatePicker.Value.ToLongDateString() & ")"
        m_search_VehicloNo = ""
        m_search_Driver = ""

        m_sort_Detail = "ETCData.LandingDate, ETCData.LandingTime, ETCData.VehicleNo"
        If m_FormType = FormTypes.VehileNo Then
            m_sort_Total_Toll = "format(ETCData.VehicleNo,""0000"")"
            m_sort_Total_ALL = " format(ETCData.VehicleNo,""0000"")"
        Else
            m_sort_Total_Toll = "ETCData.DriverName"
            m_sort_Total_ALL = "ETCData.DriverName"
        End If
        If TotalViewALLRadio.Checked = True Then
            m_ViewType = ViewTypes.Total_ALL
            GridView_Total_ALL()
        Else
            m_ViewType = ViewTypes.Total_Toll
            GridView_Total_Toll()
        End If

        SumView()

        Me.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Fills the summary text boxes with one aggregate row over the same filters as the current
    ''' grid: the date range, plus the selected name after a drill-down.
    ''' </summary>
    Private Sub SumView()
        Dim Sql As String = ""
        Dim Cmd As OleDbCommand
        Dim DR As OleDbDataReader
        Dim condition As String = ""

        ' Fg=0 is part of every SELECT in this form, so records with another Fg value appear in no
        ' grid, total or report.
        condition = "((ETCData.Fg)=0)"

        If m_search_Date <> "" Then
            condition &= " AND" & m_search_Date
        End If

        If m_search_VehicloNo <> "" Then
            condition &= " AND" & m_search_VehicloNo
        End If
        If m_search_Driver <> "" Then
            condition &= " AND" & m_search_Driver
        End If

        ' Count ignores nulls, and the two-argument IIf yields 0 only when its test holds, so each
        ' Count counts only matching records; three records with DemandType 1 give DemandNumber 3.
        ' Each Sum(IIf(...,0)) adds a charge only for the matching type.
        Sql = "Select Count(ETCData.[No]) As TotalNumber, " &
        "Count(IIf([DemandType]=1,0)) AS DemandNumber," &
        " Count(IIf([DemandType]=2,0)) AS CompanyNumber," &
        " Count(IIf([DemandType]=3,0)) AS OtherNumber, " &
        "Count(IIf([PaymentType]=1,0)) AS PaymentNumber , " &
        "Sum(ETCData.ChargeOriginal) As TotalOriginal , " &
        "Sum(IIf([DemandType]=1,ETCData.ChargeOriginal,0)) As DemandOriginal , " &
        "Sum(IIf([DemandType]=2,ETCData.ChargeOriginal,0)) As CompanyOriginal," &
        " Sum(IIf([DemandType]=3,ETCData.ChargeOriginal,0)) As OtherOriginal, " &
        "Sum(IIf([PaymentType]=1,ETCData.ChargeOriginal,0)) As PaymentOriginal , " &
        "Sum(ETCData.ChargeDiscount) As TotalDiscnt , " &
        "Sum(IIf([DemandType]=1,ETCData.ChargeDiscount,0)) As DemandDiscnt , " &
        "Sum(IIf([DemandType]=2,ETCData.ChargeDiscount,0)) As CompanyDiscnt," &
        " Sum(IIf([DemandType]=3,ETCData.ChargeDiscount,0)) As OtherDiscnt, " &
        "Sum(IIf([PaymentType]=1,ETCData.ChargeDiscount,0)) As PaymentDiscnt , " &
        "Sum(ETCData.ChargeToll) As TotalToll , " &
        "Sum(IIf([DemandType]=1,ETCData.ChargeToll,0)) As DemandToll , " &
        "Sum(IIf([DemandType]=2,ETCData.ChargeToll,0)) As CompanyToll," &
        " Sum(IIf([DemandType]=3,ETCData.ChargeToll,0)) As OtherToll, " &
        "Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) As PaymentToll " &
        "From ETCData Where  " & condition & "  ;"
        ' ExecuteReader needs LocalCn to be open already, whereas the adapters' Fill calls open
        ' and close a closed connection themselves.
        Cmd = New OleDbCommand(Sql, LocalCn)
        DR = Cmd.ExecuteReader

        ' An aggregate without GROUP BY returns one row even when nothing matches, so this branch
        ' runs whenever the query succeeds.
        If DR.HasRows Then
            DR.Read()
            TotalNumberText.Text = DR.Item("TotalNumber").ToString()
            DemandNumberText.Text = DR.Item("DemandNumber").ToString()
            CompanyNumberText.Text = DR.Item("CompanyNumber").ToString()
            OtherNumberText.Text = DR.Item("OtherNumber").ToString()
            PaymentNumberText.Text = DR.Item("PaymentNumber").ToString()

            ' With no matching records the Sums are null and CDec of DBNull throws. Every amount
            ' box then shows 0, while the counts, which come from Count, already read 0.
            Try
                TotalOriginalText.Text = CDec(DR.Item("TotalOriginal")).ToString("C")
                DemandOriginalText.Text = CDec(DR.Item("DemandOriginal")).ToString("C")
                CompanyOriginalText.Text = CDec(DR.Item("CompanyOriginal")).ToString("C")
                OtherOriginalText.Text = CDec(DR.Item("OtherOriginal")).ToString("C")
                PaymentOriginalText.Text = CDec(DR.Item("PaymentOriginal")).ToString("C")

                TotalDiscntText.Text = CDec(DR.Item("TotalDiscnt")).ToString("C")
                DemandDiscntText.Text = CDec(DR.Item("DemandDiscnt")).ToString("C")
                CompanyDiscntText.Text = CDec(DR.Item("CompanyDiscnt")).ToString("C")
                OtherDiscntText.Text = CDec(DR.Item("OtherDiscnt")).ToString("C")
                PaymentDiscntText.Text = CDec(DR.Item("PaymentDiscnt")).ToString("C")

                TotalTollText.Text = CDec(DR.Item("TotalToll")).ToString("C")
                DemandTollText.Text = CDec(DR.Item("DemandToll")).ToString("C")
                CompanyTollText.Text = CDec(DR.Item("CompanyToll")).ToString("C")
                OtherTollText.Text = CDec(DR.Item("OtherToll")).ToString("C")
                PaymentTollText.Text = CDec(DR.Item("PaymentToll")).ToString("C")
            Catch ex As Exception
                TotalOriginalText.Text = "0"
                DemandOriginalText.Text = "0"
                CompanyOriginalText.Text = "0"
                OtherOriginalText.Text = "0"
                PaymentOriginalText.Text = "0"

                TotalDiscntText.Text = "0"
                DemandDiscntText.Text = "0"
                CompanyDiscntText.Text = "0"
                OtherDiscntText.Text = "0"
                PaymentDiscntText.Text = "0"

                TotalTollText.Text = "0"
                DemandTollText.Text = "0"
                CompanyTollText.Text = "0"
                OtherTollText.Text = "0"
                PaymentTollText.Text = "0"
            End Try
        End If
        DR.Close()
    End Sub


    ''' <summary>
    ''' Builds the full totals grid: one row per driver or vehicle number. Each row has original,
    ''' discount and toll sums for each demand type, for payments and overall, plus a discount rate
    ''' for each group of sums.
    ''' </summary>
    Private Sub GridView_Total_ALL()
        Dim Sql As String = ""
        Dim DA As OleDbDataAdapter
        Dim DT As DataTable
        Dim condition As String

        condition = "((ETCData.Fg)=0)"
        If m_search_Date <> "" Then
            condition &= " AND" & m_search_Date
        End If

        ' Vehicles are grouped by the stored VehicleNo text, so 12 and 0012 form separate rows
        ' even though both show Name 12. The padded format is grouped as well so that it can
        ' appear in ORDER BY.
        If m_FormType = FormTypes.VehileNo Then
            ' Each rate reuses aliases from the same SELECT. It is 0 when the original sum is 0,
            ' and otherwise discount over original times -100. A group with originals of 10000 and
            ' discounts held as -3000 gives 30, displayed as 30％.
            Sql = "SELECT Count(ETCData.[No]) AS TotalNumber, " &
           "Val(ETCData.VehicleNo) AS Name, Sum(IIf([DemandType]=1,ETCData.ChargeOriginal,0)) AS DemandOriginal," &
           " Sum(IIf([DemandType]=1,ETCData.ChargeDiscount,0)) AS DemandDiscnt," &
           " Sum(IIf([DemandType]=1,ETCData.ChargeToll,0)) AS DemandToll, " &
           "iif(DemandOriginal=0,0, (DemandDiscnt / DemandOriginal)*-100) as DemandRate ,Sum(IIf([DemandType]=2,ETCData.ChargeOriginal,0)) AS CompanyOriginal," &
           " Sum(IIf([DemandType]=2,ETCData.ChargeDiscount,0)) AS CompanyDiscnt, Sum(IIf([DemandType]=2,ETCData.ChargeToll,0)) AS CompanyToll, " &
           "iif(CompanyOriginal=0,0, (CompanyDiscnt / CompanyOriginal)*-100) as CompanyRate , " &
           "Sum(IIf([DemandType]=3,ETCData.ChargeOriginal,0)) AS OtherOriginal, Sum(IIf([DemandType]=3,ETCData.ChargeDiscount,0)) AS OtherDiscnt," &
           " Sum(IIf([DemandType]=3,ETCData.ChargeToll,0)) AS OtherToll, iif(OtherOriginal=0,0, (OtherDiscnt / OtherOriginal)*-100)  as OtherRate , " &
           "Sum(IIf([PaymentType]=1,ETCData.ChargeOriginal,0)) AS PaymentOriginal, Sum(IIf([PaymentType]=1,ETCData.ChargeDiscount,0)) AS PaymentDiscnt, " &
           "Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) AS PaymentToll, iif(PaymentOriginal=0,0, (PaymentDiscnt / PaymentOriginal)*-100) as PaymentRate ," &
           " Sum(ETCData.ChargeOriginal) AS TotalOriginal, Sum(ETCData.ChargeDiscount) AS TotalDiscnt, Sum(ETCData.ChargeToll) AS TotalToll," &
           " iif(TotalOriginal=0,0, (TotalDiscnt / TotalOriginal)*-100) as TotalRate   " &
           "From ETCData Where  " & condition & "  GROUP BY ETCData.VehicleNo , format(ETCData.VehicleNo,""0000"") ORDER BY format(ETCData.VehicleNo,""0000"");"
        Else
            ' Drivers are grouped on the exact DriverName text and sorted by it.
            Sql = "Select Count(ETCData.[No]) As TotalNumber, " &
           "ETCData.DriverName as Name, " &
           "Sum(IIf([DemandType]=1,ETCData.ChargeOriginal,0)) AS DemandOriginal," &
           " Sum(IIf([DemandType]=1,ETCData.ChargeDiscount,0)) AS DemandDiscnt," &
           " Sum(IIf([DemandType]=1,ETCData.ChargeToll,0)) AS DemandToll, iif(DemandOriginal=0,0, (DemandDiscnt / DemandOriginal)*-100) as DemandRate ," &
           "Sum(IIf([DemandType]=2,ETCData.ChargeOriginal,0)) AS CompanyOriginal," &
           " Sum(IIf([DemandType]=2,ETCData.ChargeDiscount,0)) AS CompanyDiscnt, Sum(IIf([DemandType]=2,ETCData.ChargeToll,0)) AS CompanyToll," &
           " iif(CompanyOriginal=0,0, (CompanyDiscnt / CompanyOriginal)*-100) as CompanyRate , " &
           "Sum(IIf([DemandType]=3,ETCData.ChargeOriginal,0)) AS OtherOriginal, Sum(IIf([DemandType]=3,ETCData.ChargeDiscount,0)) AS OtherDiscnt," &
           " Sum(IIf([DemandType]=3,ETCData.ChargeToll,0)) AS OtherToll, iif(OtherOriginal=0,0, (OtherDiscnt / OtherOriginal)*-100) as OtherRate , " &
           "Sum(IIf([PaymentType]=1,ETCData.ChargeOriginal,0)) AS PaymentOriginal, Sum(IIf([PaymentType]=1,ETCData.ChargeDiscount,0)) AS PaymentDiscnt," &
           " Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) AS PaymentToll, iif(PaymentOriginal=0,0, (PaymentDiscnt / PaymentOriginal)*-100) as PaymentRate ," &
           " Sum(ETCData.ChargeOriginal) AS TotalOriginal, Sum(ETCData.ChargeDiscount) AS TotalDiscnt, Sum(ETCData.ChargeToll) AS TotalToll," &
           " iif(TotalOriginal=0,0, (TotalDiscnt / TotalOriginal)*-100) as TotalRate   " &
           "From ETCData Where  " & condition & "  GROUP BY ETCData.DriverName ORDER BY ETCData.DriverName;"
        End If


        DA = New OleDbDataAdapter(Sql, LocalCn)
        DT = New DataTable
        Try
            DA.Fill(DT)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try
        With Me.DataGrid
            ' Clearing drops the detail view's combo column and any columns from the other totals
            ' layout before rebinding.
            .Columns.Clear()
            .DataSource = DT
            ' Whole-row selection suits the totals: a double-click anywhere in a row drills down
            ' into its name.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            For i = 0 To Me.DataGrid.ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                .Columns(i).ReadOnly = True
                .Columns(i).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            Next
            ' Column 0 here is the record count, hidden like the record key in the detail view.
            .Columns(Col_Total_ALL.No).Visible = False
            If m_FormType = FormTypes.VehileNo Then
                .Columns(Col_Total_ALL.Name).HeaderText = "車番"
            Else
                .Columns(Col_Total_ALL.Name).HeaderText = "乗務員名"
            End If
            .Columns(Col_Total_ALL.DemandOriginal).HeaderText = "請求 割引前"
            .Columns(Col_Total_ALL.DemandDiscount).HeaderText = "請求 割引額"
            .Columns(Col_Total_ALL.DemandToll).HeaderText = "請求 通行料金"
            .Columns(Col_Total_ALL.DemandRate).HeaderText = "請求 割引率"
            .Columns(Col_Total_ALL.CompanyOriginal).HeaderText = "会社 割引前"
            .Columns(Col_Total_ALL.CompanyDiscount).HeaderText = "会社 割引額"
            .Columns(Col_Total_ALL.CompanyToll).HeaderText = "会社 通行料金"
            .Columns(Col_Total_ALL.CompanyRate).HeaderText = "会社 割引率"
            .Columns(Col_Total_ALL.OtherOriginal).HeaderText = "その他 割引前"
            .Columns(Col_Total_ALL.OtherDiscount).HeaderText = "その他 割引額"
            .Columns(Col_Total_ALL.OtherToll).HeaderText = "その他 通行料金"
            .Columns(Col_Total_ALL.OtherRate).HeaderText = "その他 割引率"
            .Columns(Col_Total_ALL.PaymentOriginal).HeaderText = "支払 割引前"
            .Columns(Col_Total_ALL.PaymentDiscount).HeaderText = "支払 割引額"
            .Columns(Col_Total_ALL.PaymentToll).HeaderText = "支払 通行料金"
            .Columns(Col_Total_ALL.PaymentRate).HeaderText = "支払 割引率"
            .Columns(Col_Total_ALL.TotalOriginal).HeaderText = "合計 割引前"
            .Columns(Col_Total_ALL.TotalDiscount).HeaderText = "合計 割引額"
            .Columns(Col_Total_ALL.TotalToll).HeaderText = "合計 通行料金"
            .Columns(Col_Total_ALL.TotalRate).HeaderText = "合計 割引率"

            .Columns(Col_Total_ALL.DemandOriginal).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.DemandOriginal).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.DemandDiscount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.DemandDiscount).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.DemandToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.DemandToll).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.DemandRate).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The backslash makes the full-width percent sign a literal, so the rate is shown as
            ' computed rather than scaled by 100: 30 prints as 30％.
            .Columns(Col_Total_ALL.DemandRate).DefaultCellStyle.Format = "#0\％"

            .Columns(Col_Total_ALL.CompanyOriginal).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.CompanyOriginal).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.CompanyDiscount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.CompanyDiscount).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.CompanyToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.CompanyToll).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.CompanyRate).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.CompanyRate).DefaultCellStyle.Format = "#0\％"

            .Columns(Col_Total_ALL.OtherOriginal).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.OtherOriginal).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.OtherDiscount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.OtherDiscount).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.OtherToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.OtherToll).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.OtherRate).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.OtherRate).DefaultCellStyle.Format = "#0\％"

            .Columns(Col_Total_ALL.PaymentOriginal).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.PaymentOriginal).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.PaymentDiscount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.PaymentDiscount).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.PaymentToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.PaymentToll).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.PaymentRate).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.PaymentRate).DefaultCellStyle.Format = "#0\％"

            .Columns(Col_Total_ALL.TotalOriginal).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.TotalOriginal).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.TotalDiscount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.TotalDiscount).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.TotalToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.TotalToll).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_ALL.TotalRate).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_ALL.TotalRate).DefaultCellStyle.Format = "#0\％"

            .ColumnHeadersHeight = 50

            .Columns(Col_Total_ALL.Name).Width = 100

            ' The toll sums are blue, and the overall toll is also bold, as in the toll-only view.
            .Columns(Col_Total_ALL.CompanyToll).DefaultCellStyle.ForeColor = Color.Blue
            .Columns(Col_Total_ALL.DemandToll).DefaultCellStyle.ForeColor = Color.Blue
            .Columns(Col_Total_ALL.OtherToll).DefaultCellStyle.ForeColor = Color.Blue
            .Columns(Col_Total_ALL.PaymentToll).DefaultCellStyle.ForeColor = Color.Blue

            .Columns(Col_Total_ALL.TotalToll).DefaultCellStyle.ForeColor = Color.Blue
            ' The bold font is derived from the grid's default font, so it keeps that font's
            ' family and size.
            .Columns(Col_Total_ALL.TotalToll).DefaultCellStyle.Font = New Font(
                    DataGrid.DefaultCellStyle.Font,
                    DataGrid.DefaultCellStyle.Font.Style Or FontStyle.Bold
                )
        End With
    End Sub

    ''' <summary>
    ''' Builds the reduced totals grid. Per driver or vehicle it shows the overall toll and the toll
    ''' split by demand type and payment, with the same filter, grouping and ordering as the full
    ''' view.
    ''' </summary>
    Private Sub GridView_Total_Toll()

        Dim Sql As String = ""
        Dim DA As OleDbDataAdapter
        Dim DT As DataTable
        Dim condition As String

        condition = "((ETCData.Fg)=0)"
        If m_search_Date <> "" Then
            condition &= " AND" & m_search_Date
        End If

        If m_FormType = FormTypes.VehileNo Then
            Sql = "SELECT Count(ETCData.[No]) AS TotalNumber," &
        " Val(ETCData.VehicleNo) AS Name, " &
        " Sum(ETCData.ChargeToll) AS TotalToll, " &
        " Sum(IIf([DemandType]=1,ETCData.ChargeToll,0)) AS DemandToll," &
        " Sum(IIf([DemandType]=2,ETCData.ChargeToll,0)) AS CompanyToll," &
        " Sum(IIf([DemandType]=3,ETCData.ChargeToll,0)) AS OtherToll," &
        " Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) AS PaymentToll " &
        "From ETCData Where  " & condition & "  GROUP BY ETCData.VehicleNo, format(ETCData.VehicleNo,""0000"") ORDER BY  format(ETCData.VehicleNo,""0000"");"
        Else
            Sql = "Select Count(ETCData.[No]) As TotalNumber," &
        " ETCData.DriverName As Name, " &
        " Sum(ETCData.ChargeToll) As TotalToll, " &
        " Sum(IIf([DemandType]=1,ETCData.ChargeToll,0)) As DemandToll," &
        " Sum(IIf([DemandType]=2,ETCData.ChargeToll,0)) As CompanyToll," &
        " Sum(IIf([DemandType]=3,ETCData.ChargeToll,0)) As OtherToll," &
        " Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) As PaymentToll " &
        "From ETCData  Where  " & condition & "  GROUP BY ETCData.DriverName ORDER BY ETCData.DriverName;"
        End If

        DA = New OleDbDataAdapter(Sql, LocalCn)
        DT = New DataTable
        Try
            DA.Fill(DT)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try
        With Me.DataGrid
            .Columns.Clear()
            .DataSource = DT
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            For i = 0 To Me.DataGrid.ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                .Columns(i).ReadOnly = True

                .Columns(i).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            Next
            ' Column 0 again holds the hidden record count.
            .Columns(Col_Total_Toll.No).Visible = False
            If m_FormType = FormTypes.VehileNo Then
                .Columns(Col_Total_Toll.Name).HeaderText = "車番"
            Else
                .Columns(Col_Total_Toll.Name).HeaderText = "乗務員名"
            End If
            .Columns(Col_Total_Toll.TotalToll).HeaderText = "通行料金"
            .Columns(Col_Total_Toll.DemandToll).HeaderText = "（請求）"
            .Columns(Col_Total_Toll.CompanyToll).HeaderText = "（会社負担）"
            .Columns(Col_Total_Toll.OtherToll).HeaderText = "（その他）"
            .Columns(Col_Total_Toll.PaymentToll).HeaderText = "（支払）"

            .Columns(Col_Total_Toll.TotalToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_Toll.TotalToll).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_Toll.DemandToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_Toll.DemandToll).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_Toll.CompanyToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_Toll.CompanyToll).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_Toll.OtherToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_Toll.OtherToll).DefaultCellStyle.Format = "c"
            .Columns(Col_Total_Toll.PaymentToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col_Total_Toll.PaymentToll).DefaultCellStyle.Format = "c"

            .ColumnHeadersHeight = 50

            .Columns(Col_Total_Toll.Name).Width = 100


            .Columns(Col_Total_Toll.TotalToll).DefaultCellStyle.ForeColor = Color.Blue
            .Columns(Col_Total_Toll.TotalToll).DefaultCellStyle.Font = New Font(
                    DataGrid.DefaultCellStyle.Font,
                    DataGrid.DefaultCellStyle.Font.Style Or FontStyle.Bold
                )
        End With
    End Sub

    ''' <summary>
    ''' Runs when a cell enters edit mode. For the detail view's driver combo, it keeps the editing
    ''' control and stores the row's record number in its Tag, so CellEndEdit knows which record to
    ''' update. Errors raised here are ignored.
    ''' </summary>
    Private Sub DataGrid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGrid.EditingControlShowing
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        Try
            If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
                If dgv.CurrentCell.OwningColumn.Index = Col_Detail.DriverName Then
                    dataGridViewComboBox = DirectCast(e.Control, DataGridViewComboBoxEditingControl)
                    dataGridViewComboBox.Name = dgv.CurrentCell.OwningColumn.Name
                    ' Column 0 is the hidden record key; CellEndEdit converts it with CInt for the
                    ' WHERE clause.
                    dataGridViewComboBox.Tag = dgv(Col_Detail.No, dgv.CurrentCell.RowIndex).Value
                End If
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Writes the combo's text as the record's new DriverName. The name goes in as a parameter
    ''' bound by position to the single ?, while the record number comes from the Tag captured when
    ''' the edit started.
    ''' </summary>
    Private Sub DataGrid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid.CellEndEdit
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        Try
            If dataGridViewComboBox IsNot Nothing Then
                ' The Name check confines the write to the combo column, since generated columns
                ' in the other views carry their field names as their Name.
                If dgv.CurrentCell.OwningColumn.Name = "乗務員名" Then
                    Dim sql As String = "UPDATE ETCData " &
                                        "Set ETCData.DriverName = ? " &
                                        " WHERE (((ETCData.[No])= " & CInt(dataGridViewComboBox.Tag) & "));"
                    Try
                        Dim cmd As OleDbCommand = New OleDbCommand(sql, LocalCn)
                        cmd.Parameters.AddWithValue("DriverName", dataGridViewComboBox.Text)
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "ETC Reborn")
                        Exit Sub

                    End Try
                End If
                ' Clearing the reference means later end-edits in other cells write nothing until
                ' another driver edit starts.
                dataGridViewComboBox = Nothing
            End If
        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' An empty handler still counts as handling the event, which stops the grid's default error
    ''' dialog, for example when a stored driver name is not in the combo's list.
    ''' </summary>
    Private Sub DataGrid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGrid.DataError
        Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prints the view now on screen. Each branch rebuilds that view's query with the current
    ''' filters and the order recorded by DataGrid_Sorted. It then hands the connection string and
    ''' SQL to the report object, which runs the query itself against that view's template.
    ''' </summary>
    Private Sub ReportButton_Click(sender As Object, e As EventArgs) Handles ReportButton.Click
        Dim Report As Report = New Report
        Dim title As String
        Dim HeaderStr As String = ""
        Dim NameTitle As String = ""
        Dim condition As String = ""
        Dim sql As String

        If m_ViewType = ViewTypes.Total_ALL Then
            condition = "((ETCData.Fg)=0)"
            If m_search_Date <> "" Then
                condition &= " AND" & m_search_Date
            End If

            If m_FormType = FormTypes.VehileNo Then
                title = "車番別集計表"
                NameTitle = "車番"
            Else
                title = "乗務員別集計表"
                NameTitle = "乗務員"
            End If
            If m_FormType = FormTypes.VehileNo Then
                ' Unlike the grid, the vehicle report shows the stored VehicleNo text as the name,
                ' not its Val.
                sql = "SELECT Count(ETCData.[No]) AS TotalNumber, ETCData.VehicleNo AS Name, " &
           "Sum(IIf([DemandType]=1,ETCData.ChargeOriginal,0)) AS DemandOriginal, Sum(IIf([DemandType]=1,ETCData.ChargeDiscount,0)) AS DemandDiscnt, " &
           "Sum(IIf([DemandType]=1,ETCData.ChargeToll,0)) AS DemandToll, iif(DemandOriginal=0,0, (DemandDiscnt / DemandOriginal)*-100) as DemandRate , " &
           "Sum(IIf([DemandType]=2,ETCData.ChargeOriginal,0)) AS CompanyOriginal, Sum(IIf([DemandType]=2,ETCData.ChargeDiscount,0)) AS CompanyDiscnt, " &
           "Sum(IIf([DemandType]=2,ETCData.ChargeToll,0)) AS CompanyToll, iif(CompanyOriginal=0,0, (CompanyDiscnt / CompanyOriginal)*-100) as CompanyRate , " &
           "Sum(IIf([DemandType]=3,ETCData.ChargeOriginal,0)) AS OtherOriginal, Sum(IIf([DemandType]=3,ETCData.ChargeDiscount,0)) AS OtherDiscnt," &
           " Sum(IIf([DemandType]=3,ETCData.ChargeToll,0)) AS OtherToll, iif(OtherOriginal=0,0, (OtherDiscnt / OtherOriginal)*-100)  as OtherRate , " &
           "Sum(IIf([PaymentType]=1,ETCData.ChargeOriginal,0)) AS PaymentOriginal, Sum(IIf([PaymentType]=1,ETCData.ChargeDiscount,0)) AS PaymentDiscnt," &
           " Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) AS PaymentToll, iif(PaymentOriginal=0,0, (PaymentDiscnt / PaymentOriginal)*-100) as PaymentRate ," &
           " Sum(ETCData.ChargeOriginal) AS TotalOriginal, Sum(ETCData.ChargeDiscount) AS TotalDiscnt, Sum(ETCData.ChargeToll) AS TotalToll," &
           " iif(TotalOriginal=0,0, (TotalDiscnt / TotalOriginal)*-100) as TotalRate   " &
           "From ETCData Where  " & condition & "  GROUP BY ETCData.VehicleNo, format(ETCData.VehicleNo,""0000"") ORDER BY " & m_sort_Total_ALL & ";"
            Else
                sql = "Select Count(ETCData.[No]) As TotalNumber, " &
                "ETCData.DriverName as Name, " &
                "Sum(IIf([DemandType]=1,ETCData.ChargeOriginal,0)) AS DemandOriginal," &
                " Sum(IIf([DemandType]=1,ETCData.ChargeDiscount,0)) AS DemandDiscnt," &
                " Sum(IIf([DemandType]=1,ETCData.ChargeToll,0)) AS DemandToll, iif(DemandOriginal=0,0, (DemandDiscnt / DemandOriginal)*-100) as DemandRate ," &
                "Sum(IIf([DemandType]=2,ETCData.ChargeOriginal,0)) AS CompanyOriginal," &
                " Sum(IIf([DemandType]=2,ETCData.ChargeDiscount,0)) AS CompanyDiscnt, " &
                "Sum(IIf([DemandType]=2,ETCData.ChargeToll,0)) AS CompanyToll, iif(CompanyOriginal=0,0, (CompanyDiscnt / CompanyOriginal)*-100) as CompanyRate , " &
                "Sum(IIf([DemandType]=3,ETCData.ChargeOriginal,0)) AS OtherOriginal, Sum(IIf([DemandType]=3,ETCData.ChargeDiscount,0)) AS OtherDiscnt," &
                " Sum(IIf([DemandType]=3,ETCData.ChargeToll,0)) AS OtherToll, iif(OtherOriginal=0,0, (OtherDiscnt / OtherOriginal)*-100) as OtherRate ," &
                " Sum(IIf([PaymentType]=1,ETCData.ChargeOriginal,0)) AS PaymentOriginal, Sum(IIf([PaymentType]=1,ETCData.ChargeDiscount,0)) AS PaymentDiscnt," &
                " Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) AS PaymentToll, iif(PaymentOriginal=0,0, (PaymentDiscnt / PaymentOriginal)*-100) as PaymentRate ," &
                " Sum(ETCData.ChargeOriginal) AS TotalOriginal, Sum(ETCData.ChargeDiscount) AS TotalDiscnt," &
                " Sum(ETCData.ChargeToll) AS TotalToll, iif(TotalOriginal=0,0, (TotalDiscnt / TotalOriginal)*-100) as TotalRate   " &
                "From ETCData  Where  " & condition & "  GROUP BY ETCData.DriverName ORDER BY " & m_sort_Total_ALL & ";"
            End If
            Try
                ' A False result from this first call is treated as the report tool being
                ' unavailable: an error code is recorded and shown, and nothing more is sent.
                If Not Report.SetValue("ShowWindow", 2) Then
                    ErrorCode.LastError = ErrorCode.ErrorType.Report_Install
                    MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & System.Environment.NewLine & System.Environment.NewLine &
                                    "帳票ソフトがインストールされていないため、印刷に失敗しました。" & System.Environment.NewLine & System.Environment.NewLine &
                                    "お知らせ画面より、「帳票が表示されない場合の対処法」を参考に帳票ソフトをダウンロード後、インストールしてください。",
                                    "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' The header shows the range of the last search, as the query does.
                Report.SetValue("SetItemValue", "レポート1.セクション1.DateText", m_search_DateText)
                Report.SetValue("SetItemValue", "レポート1.セクション1.NameLabel", NameTitle)
                Report.SetValue("SetItemValue", "レポート1.セクション1.TitleText", "【" & title & "】")
                ' The report reads ETCData itself with this SQL, so it reflects the database
                ' rather than the grid's DataTable.
                Report.SetValue("SetDataDbCommand", "データ1", LocalCn.ConnectionString, sql, 0)
                ' Templates are loaded from the Report folder beside the executable, and each view
                ' has its own file.
                Report.SetValue("Open", Application.StartupPath & "\Report\DriverTotalALLList.wfd")
                Report.SetValue("Title", title)
                Report.ForeGround(title)
                Report.SetValue("visible", True)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ETC Reborn")
            End Try
        ElseIf m_ViewType = ViewTypes.Total_Toll Then
            ' The toll-only report mirrors GridView_Total_Toll, ordered by m_sort_Total_Toll.
            condition = "((ETCData.Fg)=0)"
            If m_search_Date <> "" Then
                condition &= " AND" & m_search_Date
            End If
            If m_FormType = FormTypes.VehileNo Then
                title = "車番別集計表"
                NameTitle = "車番"
            Else
                title = "乗務員別集計表"
                NameTitle = "乗務員"
            End If
            If m_FormType = FormTypes.VehileNo Then
                sql = "Select Count(ETCData.[No]) As TotalNumber, " &
                      "ETCData.VehicleNo as Name, " &
                      " Sum(ETCData.ChargeToll) AS TotalToll, " &
                      " Sum(IIf([DemandType]=1,ETCData.ChargeToll,0)) AS DemandToll," &
                      " Sum(IIf([DemandType]=2,ETCData.ChargeToll,0)) AS CompanyToll," &
                      " Sum(IIf([DemandType]=3,ETCData.ChargeToll,0)) AS OtherToll," &
                      " Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) AS PaymentToll " &
                      " From ETCData Where  " & condition & "  GROUP BY ETCData.VehicleNo, format(ETCData.VehicleNo,""0000"") ORDER BY " & m_sort_Total_Toll & ";"
            Else
                sql = "Select Count(ETCData.[No]) As TotalNumber, " &
                    "ETCData.DriverName as Name, " &
                    " Sum(ETCData.ChargeToll) AS TotalToll, " &
                    " Sum(IIf([DemandType]=1,ETCData.ChargeToll,0)) AS DemandToll," &
                    " Sum(IIf([DemandType]=2,ETCData.ChargeToll,0)) AS CompanyToll," &
                    " Sum(IIf([DemandType]=3,ETCData.ChargeToll,0)) AS OtherToll," &
                    " Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) AS PaymentToll " &
                    " From ETCData Where  " & condition & "  GROUP BY ETCData.DriverName ORDER BY " & m_sort_Total_Toll & ";"
            End If
            Try
                If Not Report.SetValue("ShowWindow", 2) Then
                    ErrorCode.LastError = ErrorCode.ErrorType.Report_Install
                    MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & System.Environment.NewLine & System.Environment.NewLine &
                                    "帳票ソフトがインストールされていないため、印刷に失敗しました。" & System.Environment.NewLine & System.Environment.NewLine &
                                    "お知らせ画面より、「帳票が表示されない場合の対処法」を参考に帳票ソフトをダウンロード後、インストールしてください。",
                                    "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                Report.SetValue("SetItemValue", "レポート1.セクション1.DateText", m_search_DateText)
                Report.SetValue("SetItemValue", "レポート1.セクション1.NameLabel", NameTitle)
                Report.SetValue("SetItemValue", "レポート1.セクション1.TitleText", "【" & title & "】")
                Report.SetValue("SetDataDbCommand", "データ1", LocalCn.ConnectionString, sql, 0)
                Report.SetValue("Open", Application.StartupPath & "\Report\DriverTotalList.wfd")
                Report.SetValue("Title", title)
                Report.ForeGround(title)
                Report.SetValue("visible", True)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ETC Reborn")
            End Try
        Else
            ' The detail report applies the same name filter as the grid, through
            ' m_search_VehicloNo or m_search_Driver, and is ordered by m_sort_Detail.
            condition = "((ETCData.Fg)=0)"
            If m_search_Date <> "" Then
                condition &= " AND" & m_search_Date
            End If
            If m_search_VehicloNo <> "" Then
                condition &= " AND" & m_search_VehicloNo
            End If
            If m_search_Driver <> "" Then
                condition &= " AND" & m_search_Driver
            End If
            If m_FormType = FormTypes.VehileNo Then
                title = "車番別利用履歴明細表"
                HeaderStr = "車番：  " & m_SelectDetail
            Else
                title = "乗務員別利用履歴明細表"
                HeaderStr = "乗務員：" & m_SelectDetail
            End If


            ' Besides the grid's columns, 式5 to 式16 split each record's original, discount and
            ' toll amounts by type. A record with DemandType 2 has its toll in 式14 and 0 in 式13
            ' and 式15, while 式16 depends only on PaymentType.
            sql = "SELECT ETCData.[No], ETCData.LandingDate, " &
              "ETCData.DepartTime, " &
              "ETCData.LandingTime," &
              "ETCData.RequiredTime," &
              "ETCData.VehicleNo, " &
              "ETCData.DriverName, " &
              "ETCData.CardNo, " &
              " ETCData.Departure,  " &
              "ETCData.Landing, " &
              "ETCData.ChargeOriginal, " &
              "ETCData.ChargeDiscount, " &
              "ETCData.ChargeToll, " &
              "VehicleType.VehicleName , iif(ETCData.DemandType=1,'●') as 式1, " &
              "iif(ETCData.DemandType=2,'●') as 式2, " &
              "iif(ETCData.DemandType=3,'●') as 式3, iif(ETCData.PaymentType=1,'▲') as 式4, " &
              "ETCData.Remarks ," &
              " iif([DemandType]=1,ETCData.ChargeOriginal,0) As 式5 ," &
              " iif([DemandType]=2,ETCData.ChargeOriginal,0) As 式6," &
              " iif([DemandType]=3,ETCData.ChargeOriginal,0) As 式7," &
              " IIf([PaymentType]=1,ETCData.ChargeOriginal,0) As 式8 , " &
              "iif([DemandType]=1,ETCData.ChargeDiscount,0) As 式9 , " &
              "iif([DemandType]=2,ETCData.ChargeDiscount,0) As 式10," &
              " iif([DemandType]=3,ETCData.ChargeDiscount,0) As 式11," &
              " IIf([PaymentType]=1,ETCData.ChargeDiscount,0) As 式12 , " &
              "iif([DemandType]=1,ETCData.ChargeToll,0) As 式13 , " &
              "iif([DemandType]=2,ETCData.ChargeToll,0) As 式14," &
              " iif([DemandType]=3,ETCData.ChargeToll,0) As 式15," &
              " IIf([PaymentType]=1,ETCData.ChargeToll,0) As 式16 " &
              "FROM ETCData INNER JOIN VehicleType ON ETCData.VehicleType = VehicleType.[No] " &
              "WHERE " & condition & "  ORDER BY " & m_sort_Detail & ";"
            Try
                If Not Report.SetValue("ShowWindow", 2) Then
                    ErrorCode.LastError = ErrorCode.ErrorType.Report_Install
                    MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & System.Environment.NewLine & System.Environment.NewLine &
                                    "帳票ソフトがインストールされていないため、印刷に失敗しました。" & System.Environment.NewLine & System.Environment.NewLine &
                                    "お知らせ画面より、「帳票が表示されない場合の対処法」を参考に帳票ソフトをダウンロード後、インストールしてください。",
                                    "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                Report.SetValue("SetItemValue", "レポート1.セクション1.DateText", m_search_DateText)
                ' The detail header names the selected driver or vehicle through m_SelectDetail,
                ' which was set when the totals row was double-clicked.
                Report.SetValue("SetItemValue", "レポート1.セクション1.NameText", HeaderStr)
                Report.SetValue("SetItemValue", "レポート1.セクション1.TitleText", "【" & title & "】")
                Report.SetValue("SetDataDbCommand", "データ1", LocalCn.ConnectionString, sql, 0)
                Report.SetValue("Open", Application.StartupPath & "\Report\DriverDetailList.wfd")
                Report.SetValue("Title", title)
                Report.ForeGround(title)
                Report.SetValue("visible", True)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ETC Reborn")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Translates the grid's in-memory sort into an SQL ORDER BY for the report. Aggregate columns
    ''' map to their expressions, because the report query sorts by expression. For example,
    ''' DemandToll descending in the driver view gives Sum(IIf([DemandType]=1,ETCData.ChargeToll,0))
    ''' DESC, ETCData.DriverName.
    ''' </summary>
    Private Sub DataGrid_Sorted(sender As Object, e As EventArgs) Handles DataGrid.Sorted
        If m_ViewType = ViewTypes.Total_ALL Then
            If DataGrid.SortedColumn.Index = Col_Total_ALL.DemandOriginal Then
                m_sort_Total_ALL = "Sum(IIf([DemandType]=1,ETCData.ChargeOriginal,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.DemandDiscount Then
                m_sort_Total_ALL = "Sum(IIf([DemandType]=1,ETCData.ChargeDiscount,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.DemandToll Then
                m_sort_Total_ALL = "Sum(IIf([DemandType]=1,ETCData.ChargeToll,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.DemandRate Then
                ' Each rate repeats its SELECT formula, zero guard included, so the printed order
                ' matches the grid.
                m_sort_Total_ALL = "iif( Sum(IIf([DemandType]=1,ETCData.ChargeOriginal,0))=0 , 0 , (Sum(IIf([DemandType]=1,ETCData.ChargeDiscount,0)) / Sum(IIf([DemandType]=1,ETCData.ChargeOriginal,0)))*-100)"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.CompanyOriginal Then
                m_sort_Total_ALL = "Sum(IIf([DemandType]=2,ETCData.ChargeOriginal,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.CompanyDiscount Then
                m_sort_Total_ALL = "Sum(IIf([DemandType]=2,ETCData.ChargeDiscount,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.CompanyToll Then
                m_sort_Total_ALL = "Sum(IIf([DemandType]=2,ETCData.ChargeToll,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.CompanyRate Then
                m_sort_Total_ALL = "iif(Sum(IIf([DemandType]=2,ETCData.ChargeOriginal,0))=0 , 0 , (Sum(IIf([DemandType]=2,ETCData.ChargeDiscount,0)) / Sum(IIf([DemandType]=2,ETCData.ChargeOriginal,0)))*-100)"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.OtherOriginal Then
                m_sort_Total_ALL = "Sum(IIf([DemandType]=3,ETCData.ChargeOriginal,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.OtherDiscount Then
                m_sort_Total_ALL = "Sum(IIf([DemandType]=3,ETCData.ChargeDiscount,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.OtherToll Then
                m_sort_Total_ALL = "Sum(IIf([DemandType]=3,ETCData.ChargeToll,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.OtherRate Then
                m_sort_Total_ALL = "iif(Sum(IIf([DemandType]=3,ETCData.ChargeOriginal,0))=0,0, (Sum(IIf([DemandType]=3,ETCData.ChargeDiscount,0)) / Sum(IIf([DemandType]=3,ETCData.ChargeOriginal,0)))*-100)"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.PaymentOriginal Then
                m_sort_Total_ALL = "Sum(IIf([PaymentType]=1,ETCData.ChargeOriginal,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.PaymentDiscount Then
                m_sort_Total_ALL = "Sum(IIf([PaymentType]=1,ETCData.ChargeDiscount,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.PaymentToll Then
                m_sort_Total_ALL = "Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) "
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.PaymentRate Then
                m_sort_Total_ALL = "iif(Sum(IIf([PaymentType]=1,ETCData.ChargeOriginal,0))=0,0, (Sum(IIf([PaymentType]=1,ETCData.ChargeDiscount,0)) / Sum(IIf([PaymentType]=1,ETCData.ChargeOriginal,0)))*-100)"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.TotalOriginal Then
                m_sort_Total_ALL = "Sum(ETCData.ChargeOriginal)"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.TotalDiscount Then
                m_sort_Total_ALL = "Sum(ETCData.ChargeDiscount)"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.TotalToll Then
                m_sort_Total_ALL = "Sum(ETCData.ChargeToll)"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.TotalRate Then
                m_sort_Total_ALL = "iif(Sum(ETCData.ChargeOriginal)=0,0, ( Sum(ETCData.ChargeDiscount) / Sum(ETCData.ChargeOriginal))*-100)"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_ALL.Name Then
                If m_FormType = FormTypes.VehileNo Then
                    m_sort_Total_ALL = "format(ETCData.VehicleNo,""0000"")"
                Else
                    m_sort_Total_ALL = "ETCData.DriverName"
                End If
            End If

            ' The direction applies only to the main key; the name added after it stays ascending.
            If DataGrid.SortOrder = SortOrder.Descending Then
                m_sort_Total_ALL &= " DESC"
            End If
            ' The name is added as a tie-breaker unless it is already the main key.
            If DataGrid.SortedColumn.Index <> Col_Total_ALL.Name Then
                If m_FormType = FormTypes.VehileNo Then
                    m_sort_Total_ALL &= ", format(ETCData.VehicleNo,""0000"")"
                Else
                    m_sort_Total_ALL &= ", ETCData.DriverName"
                End If
            End If
        ElseIf m_ViewType = ViewTypes.Total_Toll Then
            ' Same mapping for the toll-only columns, except that here the name tie-breaker is
            ' added in every case.
            If DataGrid.SortedColumn.Index = Col_Total_Toll.TotalToll Then
                m_sort_Total_Toll = "Sum(ETCData.ChargeToll)"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_Toll.DemandToll Then
                m_sort_Total_Toll = "Sum(IIf([DemandType]=1,ETCData.ChargeToll,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_Toll.CompanyToll Then
                m_sort_Total_Toll = "Sum(IIf([DemandType]=2,ETCData.ChargeToll,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_Toll.OtherToll Then
                m_sort_Total_Toll = "Sum(IIf([DemandType]=3,ETCData.ChargeToll,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_Toll.PaymentToll Then
                m_sort_Total_Toll = "Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0))"
            ElseIf DataGrid.SortedColumn.Index = Col_Total_Toll.Name Then
                If m_FormType = FormTypes.VehileNo Then
                    m_sort_Total_Toll = "format(ETCData.VehicleNo,""0000"")"
                Else
                    m_sort_Total_Toll = "ETCData.DriverName"
                End If
            End If
            If DataGrid.SortOrder = SortOrder.Descending Then
                m_sort_Total_Toll &= " DESC"
            End If
            If m_FormType = FormTypes.VehileNo Then
                m_sort_Total_Toll &= ", format(ETCData.VehicleNo,""0000"")"
            Else
                m_sort_Total_Toll &= ", ETCData.DriverName"
            End If
        Else
            ' A detail column's DataPropertyName is the field name from the query, so it goes
            ' straight into ORDER BY; a mark's alias is not a field, so its expression goes instead.
            ' The date, time and vehicle keys after it break ties the same way as the default order.
            If DataGrid.SortedColumn.Index = Col_Detail.Demand Then
                m_sort_Detail = "iif(ETCData.DemandType=1,'●')"
            ElseIf DataGrid.SortedColumn.Index = Col_Detail.Demand_Company Then
                m_sort_Detail = "iif(ETCData.DemandType=2,'●')"
            ElseIf DataGrid.SortedColumn.Index = Col_Detail.Demand_Other Then
                m_sort_Detail = "iif(ETCData.DemandType=3,'●')"
            ElseIf DataGrid.SortedColumn.Index = Col_Detail.Payment Then
                m_sort_Detail = "iif(ETCData.PaymentType=1,'▲')"
            Else
                m_sort_Detail = DataGrid.SortedColumn.DataPropertyName
            End If
            If DataGrid.SortOrder = SortOrder.Descending Then
                m_sort_Detail &= " DESC"
            End If
            m_sort_Detail &= ", ETCData.LandingDate, ETCData.LandingTime, ETCData.VehicleNo"
        End If

    End Sub

    ''' <summary>
    ''' Handles both radio buttons. It rebuilds the chosen totals view with the current date filter,
    ''' even when coming from the detail view, and saves the choice so the next Load opens in it.
    ''' SumView is not called, so the summary boxes keep their last filter.
    ''' </summary>
    Private Sub TotalViewTollRadio_Click(sender As Object, e As EventArgs) Handles TotalViewTollRadio.Click, TotalViewALLRadio.Click


        If TotalViewALLRadio.Checked = True Then
            m_ViewType = ViewTypes.Total_ALL
            GridView_Total_ALL()
            Settings.Instance.TotalFormViewType = TotalFormViewTypes.All
        Else
            m_ViewType = ViewTypes.Total_Toll
            GridView_Total_Toll()
            Settings.Instance.TotalFormViewType = TotalFormViewTypes.Toll
        End If
        Settings.SaveSettingFile()

    End Sub

    ''' <summary>
    ''' In a totals view, drills into the row's name. In the detail view, toggles the mark in the
    ''' clicked mark column and writes it to the record. Both paths end with SumView, which after a
    ''' drill-down is limited to the chosen name.
    ''' </summary>
    Private Sub DataGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid.CellDoubleClick
        Dim sql As String
        Dim demandType As DemandTypes = DemandTypes.None
        Dim paymentType As PaymentTypes = PaymentTypes.None

        ' Header double-clicks have RowIndex -1 and are ignored.
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        Dim rowIndex As Integer = e.RowIndex
        Dim colIndex As Integer = e.ColumnIndex
        Dim No As Integer
        ' Column 0 is the record key in the detail view; in the totals views it is the count and
        ' goes unused.
        No = CInt(DataGrid(0, e.RowIndex).Value)
        If (m_ViewType = ViewTypes.Total_ALL OrElse m_ViewType = ViewTypes.Total_Toll) Then
            ' The formatted text of column 1 is the name as shown, for vehicles the Val number,
            ' which GridView_Detail matches by Val again. m_ViewType changes first, so formatting
            ' during the load uses the detail rules.
            m_SelectDetail = DataGrid(1, DataGrid.CurrentCell.RowIndex).FormattedValue.ToString()
            m_ViewType = ViewTypes.Detail
            Me.GridView_Detail(m_SelectDetail)
        Else
            ' The three demand marks are exclusive because one DemandType field holds them:
            ' setting one clears the other two in the grid. Double-clicking a set mark clears it
            ' and writes DemandTypes.None.
            If colIndex = Col_Detail.Demand Then
                If DataGrid(Col_Detail.Demand, rowIndex).Value.ToString = "●" Then
                    DataGrid(Col_Detail.Demand, rowIndex).Value = ""
                    demandType = DemandTypes.None
                Else
                    DataGrid(Col_Detail.Demand, rowIndex).Value = "●"
                    DataGrid(Col_Detail.Demand_Company, rowIndex).Value = ""
                    DataGrid(Col_Detail.Demand_Other, rowIndex).Value = ""
                    demandType = DemandTypes.Demand
                End If
            ElseIf colIndex = Col_Detail.Demand_Company Then
                If DataGrid(colIndex, rowIndex).Value.ToString = "●" Then
                    DataGrid(Col_Detail.Demand_Company, rowIndex).Value = ""
                    demandType = DemandTypes.None
                Else
                    DataGrid(Col_Detail.Demand, rowIndex).Value = ""
                    DataGrid(Col_Detail.Demand_Company, rowIndex).Value = "●"
                    DataGrid(Col_Detail.Demand_Other, rowIndex).Value = ""
                    demandType = DemandTypes.Company
                End If

            ElseIf colIndex = Col_Detail.Demand_Other Then
                If DataGrid(colIndex, rowIndex).Value.ToString = "●" Then
                    DataGrid(Col_Detail.Demand_Other, rowIndex).Value = ""
                    demandType = DemandTypes.None
                Else
                    DataGrid(Col_Detail.Demand, rowIndex).Value = ""
                    DataGrid(Col_Detail.Demand_Company, rowIndex).Value = ""
                    DataGrid(Col_Detail.Demand_Other, rowIndex).Value = "●"
                    demandType = DemandTypes.Other
                End If
            ElseIf colIndex = Col_Detail.Payment Then
                ' The payment mark is independent of the demand marks and toggles PaymentType
                ' alone.
                If DataGrid(colIndex, rowIndex).Value.ToString = "▲" Then
                    DataGrid(Col_Detail.Payment, rowIndex).Value = ""
                    paymentType = PaymentTypes.None
                Else
                    DataGrid(Col_Detail.Payment, rowIndex).Value = "▲"
                    paymentType = PaymentTypes.Payment
                End If
            End If
            If colIndex = Col_Detail.Demand OrElse
                colIndex = Col_Detail.Demand_Company OrElse
                colIndex = Col_Detail.Demand_Other Then

                ' The enum's integer value is stored. The queries read DemandType 1, 2 and 3 as
                ' the Demand, Demand_Company and Demand_Other marks. The grid cells are changed in
                ' place and not reloaded.
                sql = "UPDATE ETCData Set ETCData.DemandType = " & CInt(demandType) & "  WHERE (((ETCData.[No])= " & No & "));"
            ElseIf colIndex = Col_Detail.Payment Then
                sql = "UPDATE ETCData Set ETCData.PaymentType = " & CInt(paymentType) & "  WHERE (((ETCData.[No])= " & No & "));"
            Else
                ' Double-clicks on any other detail column change nothing and skip the summary
                ' refresh.
                Exit Sub
            End If
            Try
                Dim cmd As New OleDbCommand(sql, LocalCn)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ETC Reborn")
                Exit Sub
            End Try

        End If
        SumView()
    End Sub

    ''' <summary>
    ''' In the detail view, hides the horizontal borders between rows that share a landing date, so
    ''' a day's records read as one block; CellFormatting blanks the repeated date text to match.
    ''' </summary>
    Private Sub DataGrid_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGrid.CellPainting

        If m_ViewType = ViewTypes.Detail Then
            If e.ColumnIndex = Col_Detail.LandingDate Then
                '前のセルと下側の境界線を消す
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                ' Row 0 has no row above to compare with, so it keeps its top border.
                If e.RowIndex < 1 OrElse e.ColumnIndex < 0 Then
                    Exit Sub
                End If
                If Common.IsTheSameCellValue(DataGrid(e.ColumnIndex, e.RowIndex),
                   DataGrid(e.ColumnIndex, e.RowIndex - 1)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                Else
                    ' A new date restores the grid's own top border style.
                    e.AdvancedBorderStyle.Top = DataGrid.AdvancedCellBorderStyle.Top
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Must be set before the form is shown, because Load and every query read it. Changing it
    ''' later does not rebuild the captions or the grids.
    ''' </summary>
    Private m_FormType As FormTypes
    Public Property FormType As FormTypes
        Get
            Return m_FormType
        End Get
        Set(value As FormTypes)
            m_FormType = value
        End Set
    End Property

    ''' <summary>
    ''' Assumes the form is an MDI child of MDIParentForm: the parent's Form_MainMode runs before
    ''' closing, and without such a parent the cast or the call fails.
    ''' </summary>
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Dim PForm As MDIParentForm = DirectCast(ParentForm, MDIParentForm)
        PForm.Form_MainMode()
        Me.Close()
    End Sub
End Class
