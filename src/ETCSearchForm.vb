' Searches stored ETC toll records by landing-date range, vehicle number or driver, shows them in
' an editable grid with totals, and prints lists or requests usage certificates. The search
' buttons fill the filter fragments and then call GridView and SumView, which each rebuild the
' same WHERE clause from those fragments; ReportButton_Click builds it once more for the printed
' list. Sort order lives in m_sort, which GridView places after ORDER BY; it is first set by the
' reset search that the Shown handler triggers, and DataGrid_Sorted rewrites it later.
' Double-clicks and the driver combo write changes straight back to the local database by record
' No. The certificate path checks the ticked rows, finds their one user ID and its password in the
' cloud database, and hands the list to WebForm.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TextBox

Public Partial Class ETCSearchForm
    ''' <summary>
    ''' Each member's value is the position of the matching column in GridView's SELECT list,
    ''' counting from No = 0 up to Remarks = 21, so a query change that reorders or adds a column
    ''' shifts every index the grid code uses. Certificate sits where the query returns a second
    ''' copy of No, which GridView swaps for a check box column.
    ''' </summary>
    Private Enum Col
        No = 0
        LandingDate
        DepartTime
        LandingTime
        RequiredTime
        IndicationTime
        IndicationDistance
        VehicleNo
        DriverName
        Departure
        Landing
        ChargeOriginal
        ChargeDiscount
        ChargeToll
        VehicleType
        Demand
        Demand_Company
        Demand_Other
        Payment
        Certificate
        CardNo
        Remarks
    End Enum
    ''' <summary>
    ''' Holds the browser form only while CertificateButton_Click sets it up and runs ReadStart; it
    ''' is set back to Nothing right after.
    ''' </summary>
    Private wbForm As WebForm

    '検索条件
    Private m_search_VehicloNo As String
    ''' <summary>
    ''' Together with m_search_VehicloNo above, these hold ready-made SQL conditions such as
    ''' "((ETCData.DriverName) = 'name')", or an empty string for no filter; each search button sets
    ''' all three, and GridView, SumView and ReportButton_Click join the non-empty ones to
    ''' "((ETCData.Fg)=0)" with AND.
    ''' </summary>
    Private m_search_Driver As String
    ''' <summary>
    ''' Date-range condition built from both pickers as yy/MM/dd text, for example
    ''' "((ETCData.LandingDate) &gt;= '24/03/01') AND ((ETCData.LandingDate)&lt;= '24/03/31' )".
    ''' </summary>
    Private m_search_Date As String
    ''' <summary>
    ''' Text of the form "(start～end)" with both dates in long-date form; ReportButton_Click prints
    ''' it unchanged.
    ''' </summary>
    Private m_search_DateText As String

    ''' <summary>
    ''' Full ORDER BY text used by GridView and ReportButton_Click; only SearchResetButton_Click and
    ''' DataGrid_Sorted write it, so the date, vehicle and driver searches keep whatever order was
    ''' last chosen.
    ''' </summary>
    Private m_sort As String
    ''' <summary>
    ''' Tie-break order that DataGrid_Sorted appends after the clicked column; the three search
    ''' buttons set it ascending by date, the reset sets it newest first.
    ''' </summary>
    Private m_sortCondition As String

    ''' <summary>
    ''' The driver combo editor captured in DataGrid_EditingControlShowing, its Tag carrying the
    ''' record No; DataGrid_CellEndEdit reads it to write the choice and then sets it back to
    ''' Nothing.
    ''' </summary>
    Private dataGridViewComboBox As DataGridViewComboBoxEditingControl = Nothing

    ''' <summary>
    ''' Loads the combo lists before the grid gets focus; the grid itself stays empty until the
    ''' Shown handler runs the reset search.
    ''' </summary>
    Private Sub ETCSearchForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Form_Initialize()
        Me.DataGrid.Focus()
    End Sub
    ''' <summary>
    ''' Fills the vehicle combo from Driver rows with Fg = 0, binds the driver combo to
    ''' Common.GetDriverTable, and turns on double buffering for the grid.
    ''' </summary>
    Private Sub Form_Initialize()
        '検索コンボボックスの初期化
        Dim sql As String =
            "Select Driver.VehicleNo From Driver Where (((Driver.Fg) = 0)) Group By Driver.VehicleNo,format(Driver.VehicleNo,""0000"") Order By format(Driver.VehicleNo,""0000"");"

        ' Grouping by VehicleNo gives one entry per vehicle, and ordering by the four-digit format
        ' puts numbers in numeric order: vehicle 5 becomes "0005" and sorts before 12 as "0012",
        ' where plain text would put "12" first. With no rows the combo stays empty.
        Dim cm As OleDb.OleDbCommand = New OleDb.OleDbCommand(sql, Common.LocalCn)
        Dim dr As OleDb.OleDbDataReader = cm.ExecuteReader

        Me.VehicleNoCombo.Items.Clear()
        If dr.HasRows Then
            Do Until dr.Read = False
                Me.VehicleNoCombo.Items.Add(dr("VehicleNo"))
            Loop
        End If
        dr.Close()

        Me.DriverCombo.Items.Clear()
        'データテーブルの初期化

        Dim DriverTable As DataTable = Common.GetDriverTable
        ' DisplayMember takes the table's first column by position, whatever its name, so the list
        ' shows that column's values.
        Me.DriverCombo.DataSource = DriverTable
        Me.DriverCombo.DisplayMember = DriverTable.Columns(0).ColumnName
        ' Clearing Text after binding leaves no driver picked, so DriverSearchButton_Click's
        ' empty-text check stops a search until the user chooses or types a name.
        Me.DriverCombo.Text = ""

        ' Double buffering cuts flicker when the grid repaints many rows with per-row colors.
        Common.EnableDoubleBuffering(Me.DataGrid)
        Common.MDIForm_SizeAjust(Me)

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from a fresh query: joins the non-empty filter fragments, orders by
    ''' m_sort, fills a new DataTable, then replaces the driver and certificate columns and applies
    ''' headers, widths and formats by Col index. On a query error it shows the message and returns,
    ''' leaving the previous rows on screen.
    ''' </summary>
    Private Sub GridView()


        '表示の基本はＩＣ利用日で降順
        Dim search As String = ""
        ' Every search comes here, so the printout's header keeps the range that was searched.
        Me.m_search_DateText = "(" + Me.StartDatePicker.Value.ToLongDateString() + "～" + Me.EndDatePicker.Value.ToLongDateString() + ")"


        ' Fg = 0 is part of every query in this form, so rows with any other Fg value never
        ' appear.
        search = "((ETCData.Fg)=0)"


        ' Each fragment starts with "((", so joining with " AND" and no trailing space still gives
        ' valid text such as "((ETCData.Fg)=0) AND((ETCData.LandingDate) >= ...".
        If Me.m_search_Date <> "" Then
            search = search + " AND" + Me.m_search_Date
        End If

        If Me.m_search_VehicloNo <> "" Then
            search = search + " AND" + Me.m_search_VehicloNo
        End If

        If Me.m_search_Driver <> "" Then
            search = search + " AND" + Me.m_search_Driver
        End If

        Dim sql As String

        sql = ""
        sql = sql & "SELECT "
        sql = sql & "ETCData.[No], "
        sql = sql & "ETCData.LandingDate, "
        sql = sql & "ETCData.DepartTime, "
        sql = sql & "ETCData.LandingTime,"
        sql = sql & "ETCData.RequiredTime, "
        sql = sql & "ETCData.IndicationTime,"
        ' Val turns the text distance and vehicle number into numbers, so the grid sorts them
        ' numerically and CellFormatting can test for "0"; empty text becomes 0, which
        ' CellFormatting then hides.
        sql = sql & "Val(ETCData.IndicationDistance) as IndicationDistance,"
        sql = sql & "Val(ETCData.VehicleNo) as VehicleNo, "
        sql = sql & "ETCData.DriverName,  "
        sql = sql & "ETCData.Departure,  "
        sql = sql & "ETCData.Landing, "
        sql = sql & "ETCData.ChargeOriginal, "
        sql = sql & "ETCData.ChargeDiscount, "
        sql = sql & "ETCData.ChargeToll, "
        sql = sql & "VehicleType.VehicleName ,"
        ' IIf with no false part yields Null when the test fails, so each of these four columns
        ' holds either the mark or nothing; DemandType 1, 2 and 3 fill the first three,
        ' PaymentType 1 the fourth.
        sql = sql & "iif(ETCData.DemandType=1,'●') as 式1, "
        sql = sql & "iif(ETCData.DemandType=2,'●') as 式2, "
        sql = sql & "iif(ETCData.DemandType=3,'●') as 式3, "
        sql = sql & "iif(ETCData.PaymentType=1,'▲') as 式4, "
        ' Second copy of No, present only to hold the Certificate position; it is replaced by a
        ' check box column below.
        sql = sql & "ETCData.[No], "
        sql = sql & "ETCData.CardNo, "
        sql = sql & "ETCData.Remarks "
        ' The inner join drops any ETCData row whose VehicleType has no match in VehicleType.
        sql = sql & "FROM ETCData INNER JOIN VehicleType ON ETCData.VehicleType = VehicleType.[No] "
        sql = sql & "WHERE " + search + "  "
        ' m_sort must be non-empty here; it is first set by the reset search that the Shown
        ' handler triggers.
        sql = sql & "ORDER BY " + Me.m_sort + ";"


        Dim myDA As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(sql, Common.LocalCn)

        Dim GridDt As DataTable = New DataTable
        Try
            myDA.Fill(GridDt)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Return
        End Try


        With Me.DataGrid
            ' Clearing the columns first lets the new DataTable generate fresh bound columns in
            ' query order, so the Col indices line up again after a previous run inserted and
            ' removed columns.
            .Columns.Clear()

            .DataSource = GridDt
            .ColumnHeadersHeight = 50
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            ' Every column starts read-only; only the driver column is opened for editing later,
            ' and the marks change by double-click, not by editing.
            For i = 0 To Me.DataGrid.ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                .Columns(i).ReadOnly = True
                .Columns(i).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            Next
            ' The No column stays in the grid, hidden, because DoubleClick, EditingControlShowing
            ' and CertificatePreparation read record keys from it.
            .Columns(Col.No).Visible = False
            ' When the settings turn the indication view off, both estimate columns are hidden but
            ' still filled, so CellFormatting's time comparison still has values to read.
            If Settings.Instance.IndicationViewType = IndicationViewTypes.View_Disable Then
                .Columns(Col.IndicationTime).Visible = False
                .Columns(Col.IndicationDistance).Visible = False
            End If


            .Columns(Col.LandingDate).HeaderText = "日付"
            .Columns(Col.DepartTime).HeaderText = "時間(自)"
            .Columns(Col.LandingTime).HeaderText = "時間(至)"
            .Columns(Col.RequiredTime).HeaderText = "所要時間"
            .Columns(Col.IndicationTime).HeaderText = "目安時間"
            .Columns(Col.IndicationDistance).HeaderText = "距離(km)"
            .Columns(Col.VehicleNo).HeaderText = "車番"
            .Columns(Col.DriverName).HeaderText = "乗務員名"
            .Columns(Col.Departure).HeaderText = "  利用IC(自)"
            .Columns(Col.Landing).HeaderText = "利用IC(至)"
            .Columns(Col.ChargeOriginal).HeaderText = "割引前料金"
            .Columns(Col.ChargeDiscount).HeaderText = "ETC割引額"
            .Columns(Col.ChargeToll).HeaderText = "通行料金"
            .Columns(Col.VehicleType).HeaderText = "車種"
            .Columns(Col.Demand).HeaderText = "請求"
            .Columns(Col.Demand_Company).HeaderText = "会社負担"
            .Columns(Col.Demand_Other).HeaderText = "その他"
            .Columns(Col.Payment).HeaderText = "支払"
            .Columns(Col.Certificate).HeaderText = "証明書"

            .Columns(Col.CardNo).HeaderText = "カード番号"
            .Columns(Col.Remarks).HeaderText = "備考"

            .Columns(Col.LandingDate).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.DepartTime).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.LandingTime).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.RequiredTime).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.IndicationTime).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.IndicationDistance).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col.VehicleNo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.VehicleType).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(Col.ChargeOriginal).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Format "c" shows the charge as currency in the current culture.
            .Columns(Col.ChargeOriginal).DefaultCellStyle.Format = "c"

            .Columns(Col.ChargeDiscount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col.ChargeDiscount).DefaultCellStyle.Format = "c"

            .Columns(Col.ChargeToll).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col.ChargeToll).DefaultCellStyle.Format = "c"

            .Columns(Col.Demand).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.Demand_Company).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.Demand_Other).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.Payment).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.CardNo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            '乗務員のデータテーブル
            Dim DriverCol As New DataGridViewComboBoxColumn
            ' A fresh driver table per call gives the grid combo a data source of its own,
            ' separate from DriverCombo's.
            Dim DriverTable As DataTable = Common.GetDriverTable

            DriverCol.Items.Clear()


            DriverCol.DataSource = DriverTable
            ' DataPropertyName ties the combo to the query's DriverName column, so each cell
            ' starts with that record's driver.
            DriverCol.DataPropertyName = GridDt.Columns(Col.DriverName).ColumnName
            DriverCol.Name = "乗務員名"
            ' Drawing the drop-down only for the current cell keeps the other rows looking like
            ' plain text.
            DriverCol.DisplayStyleForCurrentCellOnly = True
            DriverCol.DisplayMember = DriverTable.Columns(0).ColumnName

            ' Inserting at DriverName pushes the bound text column one place right; removing index
            ' + 1 drops it and leaves the combo at the enum position, so every Col index stays
            ' valid. Example: the combo goes in at 8, the old column moves to 9 and is removed.
            .Columns.Insert(Col.DriverName, DriverCol)
            .Columns.RemoveAt(Col.DriverName + 1)
            ' The combo binds to the query's DriverName column; it is named so before the insert
            ' too, since Mono binds a column only when it is added.
            .Columns(Col.DriverName).DataPropertyName = GridDt.Columns(Col.DriverName).ColumnName
            ' Only this column is editable; the edit reaches the database through
            ' DataGrid_CellEndEdit.
            .Columns(Col.DriverName).ReadOnly = False
            .Columns(Col.DriverName).SortMode = DataGridViewColumnSortMode.Automatic
            .Columns(Col.DriverName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            '証明書情報
            Dim CertCol As New DataGridViewCheckBoxColumn
            ' The name lets CertificatePreparation and the select and clear buttons find the ticks
            ' by Col.Certificate; no code in this form writes the ticks to the database.
            CertCol.DataPropertyName = "証明書"
            CertCol.Name = "証明書"

            ' Same insert-then-remove swap as the driver column, replacing the second No copy at
            ' Certificate.
            .Columns.Insert(Col.Certificate, CertCol)
            .Columns.RemoveAt(Col.Certificate + 1)


            .Columns(Col.LandingDate).Width = 70
            .Columns(Col.DepartTime).Width = 50
            .Columns(Col.LandingTime).Width = 50
            .Columns(Col.RequiredTime).Width = 50
            .Columns(Col.IndicationTime).Width = 50
            .Columns(Col.IndicationDistance).Width = 50
            .Columns(Col.VehicleNo).Width = 50
            .Columns(Col.VehicleType).Width = 70
            .Columns(Col.DriverName).Width = 100
            .Columns(Col.Demand).Width = 40
            .Columns(Col.Demand_Company).Width = 40
            .Columns(Col.Demand_Other).Width = 40
            .Columns(Col.Payment).Width = 40
            .Columns(Col.Certificate).Width = 40
            .Columns(Col.CardNo).Width = 100
            .Columns(Col.Remarks).Width = 120

            ' The bold font is derived from the grid's default font, keeping its family and size.
            .Columns(Col.RequiredTime).DefaultCellStyle.Font =
                New Font(Me.DataGrid.DefaultCellStyle.Font, Me.DataGrid.DefaultCellStyle.Font.Style Or FontStyle.Bold)
        End With


        ' Re-enables the form after a successful load; the error path above returns before this
        ' line.
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Adjusts shown values and row colors as each cell is drawn, without changing the bound data:
    ''' blank repeated dates, "-" for zero times and distances, red required time when shorter than
    ''' the estimate, and a row color chosen from the marks.
    ''' </summary>
    Private Sub DataGrid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) _
        Handles DataGrid.CellFormatting
        Dim data As DataGridView = CType(sender, DataGridView)


        ' Row 0 keeps its date; from row 1 on, a date equal to the one above is blanked, matching
        ' the merged borders drawn in DataGrid_CellPainting. Example: rows dated 3/1, 3/1, 3/2
        ' show 3/1, blank, 3/2.
        If e.ColumnIndex = Col.LandingDate AndAlso e.RowIndex > 0 Then


            If Common.IsTheSameCellValue(Me.DataGrid(e.ColumnIndex, e.RowIndex), Me.DataGrid(e.ColumnIndex,
                                                                                             e.RowIndex - 1)) Then
                '上と同じならば表示しない
                e.Value = ""
                e.FormattingApplied = True
            End If
        End If

        ' A required time of "00:00" or an empty one shows as "-".
        If e.ColumnIndex = Col.RequiredTime Then
            If (Me.DataGrid(e.ColumnIndex, e.RowIndex).Value.ToString = "00:00") OrElse
               Me.DataGrid(e.ColumnIndex, e.RowIndex).Value.ToString = "" Then
                e.Value = "-"
                e.FormattingApplied = True
            End If

        End If


        ' Both columns are parsed as times and compared; when the required time is shorter, for
        ' example 00:25 against an estimate of 00:40, the required-time cell's own style turns
        ' red.
        If e.ColumnIndex = Col.RequiredTime Or e.ColumnIndex = Col.IndicationTime Then
            Dim d1 As DateTime
            Dim d2 As DateTime
            If DateTime.TryParse(data(Col.RequiredTime, e.RowIndex).Value.ToString(), d1) = True AndAlso
               DateTime.TryParse(data(Col.IndicationTime, e.RowIndex).Value.ToString(), d2) = True Then
                If DateTime.Compare(d1, d2) < 0 Then
                    data(Col.RequiredTime, e.RowIndex).Style.ForeColor = Color.Red
                End If
            End If

        End If
        If e.ColumnIndex = Col.IndicationDistance Then
            ' Val turned a missing distance into 0, so "0" here shows as "-".
            If Me.DataGrid(e.ColumnIndex, e.RowIndex).Value.ToString = "0" Then
                e.Value = "-"
                e.FormattingApplied = True
            End If
        End If

        If e.ColumnIndex = Col.VehicleNo Then
            ' A vehicle number of 0 is shown blank.
            If Me.DataGrid(e.ColumnIndex, e.RowIndex).Value.ToString = "0" Then
                e.Value = ""
                e.FormattingApplied = True
            End If
        End If


        ' The row color comes from a fixed order of checks as each mark column is formatted: light
        ' green for "●" in Demand, banded white or white smoke for Company, bisque for Other, and
        ' light blue for "▲" with no demand mark. Since every rule sets the row's
        ' DefaultCellStyle, the last rule reached while the row is drawn decides its color.
        If e.ColumnIndex = Col.Demand Then

            If e.Value.ToString = "●" Then
                ' RGB(192, 255, 192) passed through FromOle gives red 192, green 255, blue 192, a
                ' light green.
                data.Rows(e.RowIndex).DefaultCellStyle.BackColor =
                    ColorTranslator.FromOle(RGB(192, 255, 192))
                Exit Sub
            End If
        ElseIf e.ColumnIndex = Col.Demand_Company Then
            If e.Value.ToString = "●" Then
                ' Even rows get white and odd rows white smoke, so company-charged rows keep a
                ' plain banded look.
                If e.RowIndex Mod 2 = 0 Then
                    data.Rows(e.RowIndex).DefaultCellStyle.BackColor =
                        Color.White
                Else
                    data.Rows(e.RowIndex).DefaultCellStyle.BackColor =
                        Color.WhiteSmoke
                End If

            End If
            ' The Company column exits whether marked or not, so the light-gray rule below never
            ' runs from this column.
            Exit Sub
        ElseIf e.ColumnIndex = Col.Demand_Other Then
            If e.Value.ToString = "●" Then
                data.Rows(e.RowIndex).DefaultCellStyle.BackColor =
                    Color.Bisque
                Exit Sub
            End If
        ElseIf e.ColumnIndex = Col.Payment Then
            If e.Value.ToString = "▲" Then
                ' A payment mark with all three demand marks empty gives light blue.
                If data(Col.Demand, e.RowIndex).Value.ToString = "" AndAlso
                   data(Col.Demand_Company, e.RowIndex).Value.ToString = "" AndAlso
                   data(Col.Demand_Other, e.RowIndex).Value.ToString = "" Then
                    data.Rows(e.RowIndex).DefaultCellStyle.BackColor =
                        Color.LightBlue
                    Exit Sub
                End If
            End If
        End If

        ' A row with no marks at all turns light gray; this check is reached only from the Demand
        ' and Other columns when they are unmarked.
        If e.ColumnIndex = Col.Demand OrElse e.ColumnIndex = Col.Demand_Company OrElse
           e.ColumnIndex = Col.Demand_Other Then
            If data(Col.Demand, e.RowIndex).Value.ToString = "" AndAlso
               data(Col.Demand_Company, e.RowIndex).Value.ToString = "" AndAlso
               data(Col.Demand_Other, e.RowIndex).Value.ToString = "" AndAlso
               data(Col.Payment, e.RowIndex).Value.ToString = "" Then
                data.Rows(e.RowIndex).DefaultCellStyle.BackColor =
                    Color.LightGray
            End If


        End If
    End Sub


    ''' <summary>
    ''' Searches by date range alone; the vehicle and driver fragments are cleared so earlier
    ''' filters stop applying. GridView runs before SumView, and both read the same fields.
    ''' </summary>
    Private Sub DateSearchButton_Click(sender As Object, e As EventArgs) Handles DateSearchButton.Click
        Dim start As String = ""
        Dim [end] As String = ""


        Me.Cursor = Cursors.WaitCursor
        ' "yy/MM/dd" gives two-digit-year text such as "24/03/05", which the condition compares
        ' with LandingDate inside quotes.
        start = Me.StartDatePicker.Value.ToString("yy/MM/dd")
        [end] = Me.EndDatePicker.Value.ToString("yy/MM/dd")


        Me.m_search_Date = "((ETCData.LandingDate) >= '" + start + "') AND ((ETCData.LandingDate)<= '" + [end] + "' )"
        Me.m_search_VehicloNo = ""
        Me.m_search_Driver = ""

        ' Sets the tie-break used by DataGrid_Sorted after a header click; m_sort itself is left
        ' as it was.
        Me.m_sortCondition = "ETCData.LandingDate , format(ETCData.VehicleNo,""0000""), ETCData.LandingTime "

        Me.GridView()
        Me.SumView()

        Me.DataGrid.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same date range plus an exact vehicle match; an empty combo text returns before any field
    ''' changes.
    ''' </summary>
    Private Sub VehicleNoSearchButton_Click(sender As Object, e As EventArgs) Handles VehicleNoSearchButton.Click
        Dim start As String = ""
        Dim [end] As String = ""

        If Me.VehicleNoCombo.Text = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        start = Me.StartDatePicker.Value.ToString("yy/MM/dd")
        [end] = Me.EndDatePicker.Value.ToString("yy/MM/dd")


        Me.m_search_Date = "((ETCData.LandingDate)>= '" + start + "') AND ((ETCData.LandingDate)<= '" + [end] + "' )"
        ' Single quotes in the typed text are doubled so they stay inside the SQL literal: 12'3
        ' becomes '12''3'.
        Me.m_search_VehicloNo = "((ETCData.VehicleNo)= '" + Me.VehicleNoCombo.Text.Replace("'", "''") + "')"
        Me.m_search_Driver = ""

        Me.m_sortCondition = "ETCData.LandingDate , format(ETCData.VehicleNo,""0000""), ETCData.LandingTime "

        Me.GridView()
        Me.SumView()

        Me.DataGrid.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same as the vehicle search, but matching the driver name text.
    ''' </summary>
    Private Sub DriverSearchButton_Click(sender As Object, e As EventArgs) Handles DriverSearchButton.Click
        Dim start As String = ""
        Dim [end] As String = ""

        If Me.DriverCombo.Text = "" Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        start = Me.StartDatePicker.Value.ToString("yy/MM/dd")
        [end] = Me.EndDatePicker.Value.ToString("yy/MM/dd")


        Me.m_search_Date = "((ETCData.LandingDate)>= '" + start + "') AND ((ETCData.LandingDate)<= '" + [end] + "' )"
        Me.m_search_VehicloNo = ""
        Me.m_search_Driver = "((ETCData.DriverName) = '" + Me.DriverCombo.Text.Replace("'", "''") + "')"

        Me.m_sortCondition = "ETCData.LandingDate , format(ETCData.VehicleNo,""0000""), ETCData.LandingTime "

        Me.GridView()
        Me.SumView()
        Me.DataGrid.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Toggles a mark in the clicked cell and writes it back to the record. The three demand marks
    ''' exclude each other: setting one clears the other two in the grid and stores the matching
    ''' DemandTypes value, while clearing one stores DemandTypes.None. The payment mark toggles on
    ''' its own, and clicks in any other column return before any SQL.
    ''' </summary>
    Private Sub DataGrid_DoubleClick(sender As Object, e As EventArgs) Handles DataGrid.DoubleClick
        If Me.DataGrid.CurrentCell Is Nothing Then Exit Sub
        Dim sql As String
        Dim d As DemandTypes = DemandTypes.None
        Dim p As PaymentTypes = PaymentTypes.None

        Dim row As Integer = Me.DataGrid.SelectedCells(0).RowIndex
        Dim column As Integer = Me.DataGrid.SelectedCells(0).ColumnIndex
        ' The record key is read from the hidden No column.
        Dim no As Integer = CInt(Me.DataGrid(Col.No, Me.DataGrid.CurrentCell.RowIndex).Value)


        If column = Col.Demand Then


            If Me.DataGrid(Col.Demand, row).Value.ToString = "●" Then
                Me.DataGrid(Col.Demand, row).Value = ""
                d = DemandTypes.None
            Else
                Me.DataGrid(Col.Demand, row).Value = "●"
                Me.DataGrid(Col.Demand_Company, row).Value = ""
                Me.DataGrid(Col.Demand_Other, row).Value = ""
                d = DemandTypes.Demand
            End If

        ElseIf column = Col.Demand_Company Then


            If Me.DataGrid(column, row).Value.ToString = "●" Then
                Me.DataGrid(Col.Demand_Company, row).Value = ""
                d = DemandTypes.None
            Else
                Me.DataGrid(Col.Demand, row).Value = ""
                Me.DataGrid(Col.Demand_Company, row).Value = "●"
                Me.DataGrid(Col.Demand_Other, row).Value = ""
                d = DemandTypes.Company
            End If


        ElseIf column = Col.Demand_Other Then

            If Me.DataGrid(column, row).Value.ToString = "●" Then
                Me.DataGrid(Col.Demand_Other, row).Value = ""
                d = DemandTypes.None
            Else
                Me.DataGrid(Col.Demand, row).Value = ""
                Me.DataGrid(Col.Demand_Company, row).Value = ""
                Me.DataGrid(Col.Demand_Other, row).Value = "●"
                d = DemandTypes.Other
            End If

        ElseIf column = Col.Payment Then

            If Me.DataGrid(column, row).Value.ToString = "▲" Then
                Me.DataGrid(Col.Payment, row).Value = ""
                p = PaymentTypes.None
            Else
                Me.DataGrid(Col.Payment, row).Value = "▲"
                p = PaymentTypes.Payment
            End If
        End If
        ' Only the field for the clicked kind is updated, so a demand toggle leaves PaymentType
        ' untouched and the reverse.
        If column = Col.Demand OrElse column = Col.Demand_Company OrElse column = Col.Demand_Other Then
            ' CStr gives the enum's numeric value as text for the SQL.
            sql = "UPDATE ETCData SET ETCData.DemandType = " & CStr(d) & "  WHERE (((ETCData.[No])= " & CStr(no) & "));"


        ElseIf column = Col.Payment Then
            sql = "UPDATE ETCData SET ETCData.PaymentType = " & CStr(p) & "  WHERE (((ETCData.[No])= " & CStr(no) & "));"

        Else
            Exit Sub
        End If

        ' On failure the grid already shows the new mark while the database keeps the old value,
        ' until the next search reloads the rows.
        Try
            Dim CM As OleDb.OleDbCommand = New OleDb.OleDbCommand(sql, Common.LocalCn)
            CM.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")

            Exit Sub
        End Try


        ' Only the totals are queried again; the grid keeps its edited cells, so row order and
        ' scroll position stay as they are.
        SumView()


    End Sub

    ''' <summary>
    ''' Runs one aggregate query over the same filter as GridView and writes counts and charge sums
    ''' into the total boxes, split by demand kind and by payment.
    ''' </summary>
    Private Sub SumView()
        Dim RS As OleDb.OleDbDataReader
        Dim search As String = ""


        search = "((ETCData.Fg)=0)"

        If Me.m_search_Date <> "" Then
            search = search + " AND" + Me.m_search_Date
        End If
        If Me.m_search_VehicloNo <> "" Then
            search = search + " AND" + Me.m_search_VehicloNo
        End If
        If Me.m_search_Driver <> "" Then
            search = search + " AND" + Me.m_search_Driver
        End If

        Dim sql As String

        sql = ""
        sql = sql & "Select "
        sql = sql & "Count(ETCData.[No]) As TotalNumber, "

        ' IIf with no false part gives Null when the test fails, and Count skips Null, so each
        ' count covers only its kind. Example: DemandType values 1, 2, 1 give DemandNumber 2 and
        ' CompanyNumber 1.
        sql = sql & "Count(IIf([DemandType]=1,0)) AS DemandNumber, "
        sql = sql & "Count(IIf([DemandType]=2,0)) AS CompanyNumber, "
        sql = sql & "Count(IIf([DemandType]=3,0)) AS OtherNumber, "
        sql = sql & "Count(IIf([PaymentType]=1,0)) AS PaymentNumber , "

        ' The other kinds add 0, so each split sum covers only matching rows; over no rows at all
        ' every Sum is Null.
        sql = sql & "Sum(ETCData.ChargeOriginal) As TotalOriginal , "
        sql = sql & "Sum(IIf([DemandType]=1,ETCData.ChargeOriginal,0)) As DemandOriginal , "
        sql = sql & "Sum(IIf([DemandType]=2,ETCData.ChargeOriginal,0)) As CompanyOriginal, "
        sql = sql & "Sum(IIf([DemandType]=3,ETCData.ChargeOriginal,0)) As OtherOriginal, "
        sql = sql & "Sum(IIf([PaymentType]=1,ETCData.ChargeOriginal,0)) As PaymentOriginal , "

        sql = sql & "Sum(ETCData.ChargeDiscount) As TotalDiscnt , "
        sql = sql & "Sum(IIf([DemandType]=1,ETCData.ChargeDiscount,0)) As DemandDiscnt , "
        sql = sql & "Sum(IIf([DemandType]=2,ETCData.ChargeDiscount,0)) As CompanyDiscnt, "
        sql = sql & "Sum(IIf([DemandType]=3,ETCData.ChargeDiscount,0)) As OtherDiscnt, "
        sql = sql & "Sum(IIf([PaymentType]=1,ETCData.ChargeDiscount,0)) As PaymentDiscnt , "

        sql = sql & "Sum(ETCData.ChargeToll) As TotalToll , "
        sql = sql & "Sum(IIf([DemandType]=1,ETCData.ChargeToll,0)) As DemandToll , "
        sql = sql & "Sum(IIf([DemandType]=2,ETCData.ChargeToll,0)) As CompanyToll, "
        sql = sql & "Sum(IIf([DemandType]=3,ETCData.ChargeToll,0)) As OtherToll, "
        sql = sql & "Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) As PaymentToll "

        sql = sql & "From ETCData Where  " + search + "  ;"


        Dim cm As OleDb.OleDbCommand = New OleDb.OleDbCommand(sql, Common.LocalCn)
        RS = cm.ExecuteReader
        ' An aggregate query with no GROUP BY returns one row even when nothing matches, so this
        ' branch runs with counts of 0.
        If RS.HasRows Then
            RS.Read()
            Me.TotalNumberText.Text = RS("TotalNumber").ToString
            Me.DemandNumberText.Text = RS("DemandNumber").ToString
            Me.CompanyNumberText.Text = RS("CompanyNumber").ToString
            Me.OtherNumberText.Text = RS("OtherNumber").ToString
            Me.PaymentNumberText.Text = RS("PaymentNumber").ToString

            ' With no matching rows the sums are DBNull and CDec throws, so the catch writes "0"
            ' into every sum box; the counts above were already set and keep their values.
            Try

                Me.TotalOriginalText.Text = CDec(RS("TotalOriginal")).ToString("C")
                Me.DemandOriginalText.Text = CDec(RS("DemandOriginal")).ToString("C")
                Me.CompanyOriginalText.Text = CDec(RS("CompanyOriginal")).ToString("C")
                Me.OtherOriginalText.Text = CDec(RS("OtherOriginal")).ToString("C")
                Me.PaymentOriginalText.Text = CDec(RS("PaymentOriginal")).ToString("C")

                Me.TotalDiscntText.Text = CDec(RS("TotalDiscnt")).ToString("C")
                Me.DemandDiscntText.Text = CDec(RS("DemandDiscnt")).ToString("C")
                Me.CompanyDiscntText.Text = CDec(RS("CompanyDiscnt")).ToString("C")
                Me.OtherDiscntText.Text = CDec(RS("OtherDiscnt")).ToString("C")
                Me.PaymentDiscntText.Text = CDec(RS("PaymentDiscnt")).ToString("C")

                Me.TotalTollText.Text = CDec(RS("TotalToll")).ToString("C")
                Me.DemandTollText.Text = CDec(RS("DemandToll")).ToString("C")
                Me.CompanyTollText.Text = CDec(RS("CompanyToll")).ToString("C")
                Me.OtherTollText.Text = CDec(RS("OtherToll")).ToString("C")
                Me.PaymentTollText.Text = CDec(RS("PaymentToll")).ToString("C")

            Catch ex As Exception
                Me.TotalOriginalText.Text = "0"
                Me.DemandOriginalText.Text = "0"
                Me.CompanyOriginalText.Text = "0"
                Me.OtherOriginalText.Text = "0"
                Me.PaymentOriginalText.Text = "0"

                Me.TotalDiscntText.Text = "0"
                Me.DemandDiscntText.Text = "0"
                Me.CompanyDiscntText.Text = "0"
                Me.OtherDiscntText.Text = "0"
                Me.PaymentDiscntText.Text = "0"

                Me.TotalTollText.Text = "0"
                Me.DemandTollText.Text = "0"
                Me.CompanyTollText.Text = "0"
                Me.OtherTollText.Text = "0"
                Me.PaymentTollText.Text = "0"
            End Try
        End If
        RS.Close()
    End Sub

    ''' <summary>
    ''' These arrow buttons move one picker by a day; no search runs until a search button is
    ''' pressed.
    ''' </summary>
    Private Sub StartDatePrevButton_Click(sender As Object, e As EventArgs) Handles StartDatePrevButton.Click
        Me.StartDatePicker.Value = Me.StartDatePicker.Value.AddDays(-1)
    End Sub
    Private Sub StartDateNextButton_Click(sender As Object, e As EventArgs) Handles StartDateNextButton.Click
        Me.StartDatePicker.Value = Me.StartDatePicker.Value.AddDays(1)
    End Sub
    Private Sub EndDatePrevButton_Click(sender As Object, e As EventArgs) Handles EndDatePrevButton.Click
        Me.EndDatePicker.Value = Me.EndDatePicker.Value.AddDays(-1)
    End Sub
    Private Sub EndDateNextButton_Click(sender As Object, e As EventArgs) Handles EndDateNextButton.Click
        Me.EndDatePicker.Value = Me.EndDatePicker.Value.AddDays(1)
    End Sub

    ''' <summary>
    ''' Runs when a cell editor appears. For the driver column it keeps the combo editor and tags it
    ''' with the row's record No so DataGrid_CellEndEdit can write the chosen name; other editors
    ''' are ignored and any error is swallowed.
    ''' </summary>
    Private Sub DataGrid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) _
        Handles DataGrid.EditingControlShowing
        'ドロップダウン内のアイテムが選択されたライクしたい
        Dim grid As DataGridView = CType(sender, DataGridView)

        Try

            If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
                ' DriverName is the driver combo column. The record No is kept in Tag so CellEndEdit
                ' updates the right row.
                If grid.CurrentCell.OwningColumn.Index = Col.DriverName Then

                    Me.dataGridViewComboBox = CType(e.Control, DataGridViewComboBoxEditingControl)
                    Me.dataGridViewComboBox.Name = grid.CurrentCell.OwningColumn.Name
                    Me.dataGridViewComboBox.Tag = grid(Col.No, grid.CurrentCell.RowIndex).Value
                End If
            End If
        Catch ex As Exception
            'エラーは出力しない

        End Try


    End Sub

    ''' <summary>
    ''' Writes the driver name from the captured combo editor to the record whose No sits in its
    ''' Tag, then drops the reference. OleDb matches parameters by position, so the single "?"
    ''' receives the name whatever the parameter is called.
    ''' </summary>
    Private Sub DataGrid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid.CellEndEdit
        Dim data As DataGridView = CType(sender, DataGridView)

        Try
            If Me.dataGridViewComboBox IsNot Nothing Then
                ' "乗務員名" is the name GridView gives the inserted combo column.
                If data.CurrentCell.OwningColumn.Name = "乗務員名" Then
                    Dim sql As String = "UPDATE ETCData SET ETCData.DriverName = ?" +
                                        "  WHERE (((ETCData.[No])= " & CStr(CInt(Me.dataGridViewComboBox.Tag)) & "));"

                    Try
                        Dim CM As OleDb.OleDbCommand = New OleDb.OleDbCommand(sql, Common.LocalCn)
                        CM.Parameters.AddWithValue("@DriverName", Me.dataGridViewComboBox.Text)
                        CM.ExecuteNonQuery()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "ETC Reborn")

                        Exit Sub
                    End Try

                End If
                Me.dataGridViewComboBox = Nothing
            End If
        Catch ex As Exception
            'エラーは表示しない
        End Try
    End Sub

    ''' <summary>
    ''' Handling DataError keeps the grid from showing its default error dialog, for example when a
    ''' driver name is missing from the combo list; nothing else is done.
    ''' </summary>
    Private Sub DataGrid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGrid.DataError
        Try


        Catch ex As Exception
            'エラーは何もしない
        End Try

    End Sub

    ''' <summary>
    ''' Collects the ticked rows and returns True only when at least one row is ticked, every ticked
    ''' record still exists and all of them share one NexcoID. It reads each record by the No in the
    ''' hidden column, then runs one check query over their certificate numbers. Each failure shows
    ''' a coded error message and returns False, leaving CertificateList unchanged.
    ''' </summary>
    Private Function CertificatePreparation(ByRef CertificateList As List(Of MeisaiStruct)) As Boolean
        Dim selcectFlg As Boolean = False
        Dim list As List(Of MeisaiStruct) = New List(Of MeisaiStruct)
        Dim sql As String
        Dim cm As OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader

        Dim where As String = ""

        For i = 0 To Me.DataGrid.RowCount - 1
            ' CBool turns an untouched check box cell, whose value is Nothing, into False.
            If CBool(Me.DataGrid(Col.Certificate, i).Value) Then
                selcectFlg = True
                Exit For
            End If
        Next

        If selcectFlg = False Then
            MessageBox.Show("証明書を発行したいデータの""証明書""列にチェックを付けてください。",
                        "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If


        ' One query runs per ticked row; Finally closes the reader even when a field conversion
        ' throws, and such a row is left out of the list.
        For i = 0 To Me.DataGrid.RowCount - 1
            If CBool(Me.DataGrid(Col.Certificate, i).Value) Then

                sql =
                    "Select " +
                    "ETCData.NexcoID, " +
                    "ETCData.CertificateNo, " +
                    "ETCData.DepartDate, " +
                    "ETCData.LandingDate, " +
                    "ETCData.VehicleNo," +
                    "ETCData.CardNo, " +
                    "ETCData.Departure, " +
                    "ETCData.Landing,ETCData.DepartDateTime,ETCData.LandingDateTime,ETCData.VehicleType " +
                    "From ETCData " +
                    "WHERE (((ETCData.[No]) = " + CStr(CInt(Me.DataGrid(Col.No, i).Value)) + "));"
                cm = New OleDb.OleDbCommand(sql, Common.LocalCn)
                dr = cm.ExecuteReader
                Try


                    ' A record missing from ETCData stops the whole preparation.
                    If dr.HasRows = False Then
                        ErrorCode.LastError = ErrorCode.ErrorType.Certificate_NoData
                        MessageBox.Show("エラーコード：" + ErrorCode.GetErrorCode() + System.Environment.NewLine +
                                        System.Environment.NewLine + "本ソフトより証明書が発行できません。" + System.Environment.NewLine +
                                        "お手数ですが、「ETC利用照会サービス」より直接証明書を発行してください。",
                                        "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    dr.Read()

                    Dim m As MeisaiStruct = New MeisaiStruct
                    m.NexcoID = dr("NexcoID").ToString
                    m.CertificateNo = dr("CertificateNo").ToString
                    m.DepartDate = dr("DepartDate").ToString
                    m.LandingDate = dr("LandingDate").ToString
                    m.VehicleNo = dr("VehicleNo").ToString
                    m.CardNo = dr("CardNo").ToString
                    m.Departure = dr("Departure").ToString
                    m.Landing = dr("Landing").ToString
                    ' CDate needs both date-times to hold values; a Null throws and the empty
                    ' catch skips that row.
                    m.DepartDateTime = CDate(dr("DepartDateTime"))
                    m.LandingDateTime = CDate(dr("LandingDateTime"))
                    m.VehicleType = dr("VehicleType").ToString

                    list.Add(m)
                Catch ex As Exception

                Finally
                    dr.Close()
                End Try

            End If
        Next


        '複数のユーザーIDから読み込んだデータではないかの確認
        For i = 0 To list.Count - 1
            ' Builds "cond OR cond ..." over the collected certificate numbers; two rows give
            ' "((ETCData.CertificateNo)='A' ) OR ((ETCData.CertificateNo)='B' )".
            If i > 0 Then
                where = where + " OR "
            End If
            where = where + "((ETCData.CertificateNo)='" + list(i).CertificateNo.Replace("'", "''") + "' )"
        Next

        ' Grouping by NexcoID returns one row per distinct user ID among those certificate
        ' numbers, so more than one row means the selection mixes IDs; the match is on certificate
        ' number alone, with no Fg filter.
        sql = "SELECT ETCData.NexcoID From ETCData Where " + where + " GROUP BY ETCData.NexcoID;"
        cm = New OleDb.OleDbCommand(sql, Common.LocalCn)
        Try

            ' A failed query, which the message ties to large selections, aborts with the
            ' certificate error.
            dr = cm.ExecuteReader
        Catch ex As Exception
            ErrorCode.LastError = ErrorCode.ErrorType.Certificate
            MessageBox.Show(
                "エラーコード：" + ErrorCode.GetErrorCode() + System.Environment.NewLine +
                System.Environment.NewLine + "利用証明書の発行に失敗しました。" + System.Environment.NewLine +
                System.Environment.NewLine + "選択したデータが多いと発行に失敗します。その場合は、同時に発行する明細数を10件以内に収めてください。",
                "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try


        Dim u As Integer = 0

        Try

            ' No rows means no ID matched, and it is reported the same way as mixed IDs.
            If dr.HasRows = False Then
                ErrorCode.LastError = ErrorCode.ErrorType.Certificate_UserID
                MessageBox.Show(
                    "エラーコード：" + ErrorCode.GetErrorCode() + System.Environment.NewLine +
                    System.Environment.NewLine +
                    "選択したデータは、別々の「ETC利用照会サービス」のユーザーIDより読込したデータのため、同時に利用証明書を出力することができません。" +
                    System.Environment.NewLine + "お手数ですが、選択を変更してください。" + System.Environment.NewLine +
                    System.Environment.NewLine + "※同じユーザーIDより読込されたデータのみ同時に利用証明書を発行することができます。",
                    "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Counts the distinct IDs by reading every row.
            Do Until dr.Read = False
                u = u + 1
            Loop

            If u > 1 Then
                ErrorCode.LastError = ErrorCode.ErrorType.Certificate_UserID

                MessageBox.Show(
                    "エラーコード：" + ErrorCode.GetErrorCode() + System.Environment.NewLine +
                    System.Environment.NewLine +
                    "選択したデータは、別々の「ETC利用照会サービス」のユーザーIDより読込したデータのため、同時に利用証明書を出力することができません。" +
                    System.Environment.NewLine + "お手数ですが、選択を変更してください。" + System.Environment.NewLine +
                    System.Environment.NewLine + "※同じユーザーIDより読込されたデータのみ同時に利用証明書を発行することができます。",
                    "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
        Finally
            dr.Close()

        End Try

        ' The list reaches the caller only on success; ByRef lets the caller's variable receive
        ' it.
        CertificateList = list
        Return True


    End Function

    ''' <summary>
    ''' Prints the current result as a list through the Report component. It rebuilds the grid's
    ''' filter and m_sort into one SQL statement with extra per-kind charge columns and passes it
    ''' with the connection string, so the report runs the query itself. The template file depends
    ''' on whether the indication columns are shown.
    ''' </summary>
    Private Sub ReportButton_Click(sender As Object, e As EventArgs) Handles ReportButton.Click
        Dim rp As Report = New Report
        Dim title As String = "利用履歴一覧表"
        Dim searchText As String = ""

        Dim search As String
        Dim sort As String
        Dim File As String = ""

        search = "((ETCData.Fg)=0)"

        If Me.m_search_Date <> "" Then
            search = search + " AND" + Me.m_search_Date
        End If

        If Me.m_search_VehicloNo <> "" Then
            searchText = "車番：  " + Me.VehicleNoCombo.Text
            search = search + " AND" + Me.m_search_VehicloNo
        End If

        If Me.m_search_Driver <> "" Then

            searchText = "乗務員：" + Me.DriverCombo.Text
            search = search + " AND" + Me.m_search_Driver
        End If

        sort = m_sort

        Dim sql As String
        ' The column list follows GridView's, but with raw distance and vehicle number instead of
        ' Val, and adds 式5 to 式16: each charge split into demand, company, other and payment
        ' amounts, with 0 for rows of another kind.
        sql = "SELECT " +
        "ETCData.[No], " +
        "ETCData.LandingDate, " +
        "ETCData.DepartTime, " +
        "ETCData.LandingTime," +
        "ETCData.RequiredTime, " +
        "ETCData.IndicationTime," +
        "ETCData.IndicationDistance," +
        "ETCData.VehicleNo, " +
        "ETCData.DriverName, " +
        "ETCData.CardNo, " +
        " ETCData.Departure, " +
        " ETCData.Landing, " +
        "ETCData.ChargeOriginal, " +
        "ETCData.ChargeDiscount, " +
        "ETCData.ChargeToll, " +
        "VehicleType.VehicleName , " +
        "iif(ETCData.DemandType=1,'●') as 式1, " +
        "iif(ETCData.DemandType=2,'●') as 式2, " +
        "iif(ETCData.DemandType=3,'●') as 式3, " +
        "iif(ETCData.PaymentType=1,'▲') as 式4, " +
        "ETCData.[No], " +
        "ETCData.Remarks , " +
        "iif([DemandType]=1,ETCData.ChargeOriginal,0) As 式5 , " +
        "iif([DemandType]=2,ETCData.ChargeOriginal,0) As 式6, " +
        "iif([DemandType]=3,ETCData.ChargeOriginal,0) As 式7, " +
        "IIf([PaymentType]=1,ETCData.ChargeOriginal,0) As 式8 , " +
        "iif([DemandType]=1,ETCData.ChargeDiscount,0) As 式9 , " +
        "iif([DemandType]=2,ETCData.ChargeDiscount,0) As 式10, " +
        "iif([DemandType]=3,ETCData.ChargeDiscount,0) As 式11, " +
        "IIf([PaymentType]=1,ETCData.ChargeDiscount,0) As 式12 , " +
        "iif([DemandType]=1,ETCData.ChargeToll,0) As 式13 , " +
        "iif([DemandType]=2,ETCData.ChargeToll,0) As 式14, " +
        "iif([DemandType]=3,ETCData.ChargeToll,0) As 式15, " +
        "IIf([PaymentType]=1,ETCData.ChargeToll,0) As 式16 " +
        "FROM ETCData INNER JOIN VehicleType ON ETCData.VehicleType = VehicleType.[No] WHERE " + search + "  " +
        "ORDER BY " + sort + ";"

        ' A False return from the first SetValue call is taken to mean the report software is not
        ' installed, and the method stops before any other call.
        Try ''帳票クラス実行
            If Settings.Instance.IndicationViewType = IndicationViewTypes.View_Disable Then
                File = "SearchList_Indic_Disable.wfd"
            Else
                File = "SearchList.wfd"
            End If

            If rp.SetValue("ShowWindow", 2) = False Then
                ErrorCode.LastError = ErrorCode.ErrorType.Report_Install
                MessageBox.Show(
                    "エラーコード：" + ErrorCode.GetErrorCode() + System.Environment.NewLine +
                    System.Environment.NewLine + "帳票ソフトがインストールされていないため、印刷に失敗しました。" + System.Environment.NewLine +
                    System.Environment.NewLine + "お知らせ画面より、「帳票が表示されない場合の対処法」を参考に帳票ソフトをダウンロード後、インストールしてください。",
                    "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            rp.SetValue(
                "SetItemValue", "レポート1.セクション1.DateText",
                Me.m_search_DateText)

            rp.SetValue("SetItemValue", "レポート1.セクション1.SearchText", searchText)

            '帳票のソースセット
            rp.SetValue("SetDataDbCommand", "データ1", Common.LocalCn.ConnectionString(), sql, 0)
            'レポートの表示
            rp.SetValue("Open", Application.StartupPath + "\Report\" + File)
            ' タイトルのセット
            rp.SetValue("Title", title)
            '項目のセット
            rp.SetValue("SetItemValue", "レポート1.セクション1.DemandOriginal", searchText)
            rp.ForeGround(title)
            rp.SetValue("visible", True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
        End Try


    End Sub

    ''' <summary>
    ''' Requests usage certificates for the ticked rows. After CertificatePreparation succeeds it
    ''' reads the password stored in the cloud database for the list's one user ID, takes the
    ''' earliest and latest landing dates as the range, and hands ID, password, list and range to a
    ''' new WebForm through ReadStart.
    ''' </summary>
    Private Sub CertificateButton_Click_1(sender As Object, e As EventArgs) Handles CertificateButton.Click
        Dim CertificateList As List(Of MeisaiStruct)
        CertificateList = New List(Of MeisaiStruct)
        Dim UserPW As String = ""


        If CertificatePreparation(CertificateList) = False Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' CloudID goes into the SQL as number text, the user ID as the @UserID parameter; only
        ' rows with Fg = 0 are matched.
        Dim sql =
                "Select Nexco.Password From Nexco Where (((Nexco.CloudID)= " & CStr(Login.CloudID) & " ) AND ((Nexco.UserID) = @UserID) And ((Nexco.Fg) = 0));"


        Dim cm As SqlCommand = New SqlCommand(sql, Common.CloudCn)
        cm.Parameters.AddWithValue("@UserID", CertificateList(0).NexcoID)
        Dim dr As SqlDataReader = cm.ExecuteReader
        Try


            ' With no stored row for that ID the user is told to register it, the cursor is reset,
            ' and Finally closes the reader before the return.
            If dr.HasRows = False Then
                ErrorCode.LastError = ErrorCode.ErrorType.Certificate_Pass
                MessageBox.Show("エラーコード：" + ErrorCode.GetErrorCode() + System.Environment.NewLine +
                                System.Environment.NewLine + "選択したETC利用データを読込したユーザーID【" + CertificateList(0).NexcoID +
                                "】がマスタに見つかりません。" + System.Environment.NewLine + "お手数ですが、ユーザーID・パスワードを登録してください。",
                                "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Cursor = Cursors.Default
                Return
            End If

            dr.Read()
            ' Only the first matching row's password is used.
            UserPW = dr("Password").ToString

        Catch ex As Exception

        Finally
            dr.Close()
        End Try


        ' The loop below leaves min holding the earliest landing date and max the latest. For
        ' landing dates on the 1st, 5th and 3rd of a month, min ends on the 1st and max on the 5th.
        Dim min As DateTime
        Dim max As DateTime
        min = CDate(CertificateList(0).LandingDate)
        max = CDate(CertificateList(0).LandingDate)

        ' The loop starts at 1 since min and max already hold item 0; a one-item list leaves min
        ' equal to max.
        For i = 1 To CertificateList.Count - 1
            If DateTime.Compare(min, CDate(CertificateList(i).LandingDate)) > 0 Then
                min = CDate(CertificateList(i).LandingDate)
            End If
            If DateTime.Compare(max, CDate(CertificateList(i).LandingDate)) < 0 Then
                max = CDate(CertificateList(i).LandingDate)
            End If
        Next
        wbForm = New WebForm()

        wbForm.UserID = CertificateList(0).NexcoID
        wbForm.Pass = UserPW
        wbForm.CertificateList = CertificateList

        wbForm.StartDate = min
        wbForm.EndDate = max
        ' AcquisitionType marks this WebForm run as a certificate request.
        wbForm.AcquisitionType = WebForm.AcquisitionTypes.Certificate

        wbForm.Owner = Me


        wbForm.ReadStart()
        wbForm = Nothing

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Ticks the certificate box on every grid row, and the Clear button below unticks them all;
    ''' only the grid changes.
    ''' </summary>
    Private Sub CertificateSelectButton_Click_1(sender As Object, e As EventArgs) Handles CertificateSelectButton.Click
        For i = 0 To Me.DataGrid.RowCount - 1
            Me.DataGrid(Col.Certificate, i).Value = True
        Next
    End Sub

    Private Sub CertificateClearButton_Click_1(sender As Object, e As EventArgs) Handles CertificateClearButton.Click
        For i = 0 To Me.DataGrid.RowCount - 1
            Me.DataGrid(Col.Certificate, i).Value = False
        Next
    End Sub

    ''' <summary>
    ''' Resets to the month up to today with no vehicle or driver, sets both the tie-break and the
    ''' full sort to newest first, and reloads grid and totals. Besides DataGrid_Sorted this is the
    ''' only writer of m_sort, which GridView needs, and the Shown handler runs it first.
    ''' </summary>
    Private Sub SearchResetButton_Click(sender As Object, e As EventArgs) Handles SearchResetButton.Click
        Dim start As String = ""
        Dim [end] As String = ""


        Me.Cursor = Cursors.WaitCursor
        '前月
        Me.StartDatePicker.Value = Date.Today.AddMonths(-1)
        Me.EndDatePicker.Value = Date.Today

        Me.VehicleNoCombo.Text = ""
        Me.DriverCombo.Text = ""

        ' Run on 15 March, the range is 15 February to 15 March.
        start = Me.StartDatePicker.Value.ToString("yy/MM/dd")
        [end] = Me.EndDatePicker.Value.ToString("yy/MM/dd")

        Me.m_search_Date = "((ETCData.LandingDate) >= '" + start + "') AND ((ETCData.LandingDate)<= '" + [end] + "' )"
        Me.m_search_VehicloNo = ""
        Me.m_search_Driver = ""

        ' Newest date first, then latest landing time, then vehicle number padded to four digits.
        Me.m_sortCondition = "ETCData.LandingDate DESC, ETCData.LandingTime DESC, format(ETCData.VehicleNo,""0000"")"
        Me.m_sort = Me.m_sortCondition

        Me.GridView()
        Me.SumView()

        Me.DataGrid.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Enter in the combo runs the matching search button, including its empty-text check.
    ''' </summary>
    Private Sub VehicleNoCombo_KeyDown(sender As Object, e As KeyEventArgs) Handles VehicleNoCombo.KeyDown
        If e.KeyCode = Keys.Enter Then
            VehicleNoSearchButton.PerformClick()
        End If
    End Sub

    Private Sub DriverCombo_KeyDown(sender As Object, e As KeyEventArgs) Handles DriverCombo.KeyDown
        If e.KeyCode = Keys.Enter Then
            DriverSearchButton.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Runs after the grid sorts its rows on a header click and turns the clicked column into ORDER
    ''' BY text placed before m_sortCondition in m_sort, so the next query and the printed list keep
    ''' this order. Example: VehicleNo descending after the reset gives "Val(ETCData.VehicleNo)
    ''' DESC,ETCData.LandingDate DESC, ETCData.LandingTime DESC, format(ETCData.VehicleNo,"0000")".
    ''' </summary>
    Private Sub DataGrid_Sorted(sender As Object, e As EventArgs) Handles DataGrid.Sorted
        Dim orderby As String = ""

        If DataGrid.SortedColumn.Index = Col.VehicleNo Then
            ' Val columns sort by number, as in the grid query, so 9 comes before 10.
            orderby = "Val(ETCData.VehicleNo)"
        ElseIf DataGrid.SortedColumn.Index = Col.IndicationDistance Then
            orderby = "Val(ETCData.IndicationDistance)"
        ElseIf DataGrid.SortedColumn.Index = Col.Demand Then
            ' A mark's alias is not a field that ORDER BY knows, so its expression goes instead.
            orderby = "iif(ETCData.DemandType=1,'●')"
        ElseIf DataGrid.SortedColumn.Index = Col.Demand_Company Then
            orderby = "iif(ETCData.DemandType=2,'●')"
        ElseIf DataGrid.SortedColumn.Index = Col.Demand_Other Then
            orderby = "iif(ETCData.DemandType=3,'●')"
        ElseIf DataGrid.SortedColumn.Index = Col.Payment Then
            orderby = "iif(ETCData.PaymentType=1,'▲')"
        Else
            ' Other columns use their bound field name, which the query makes equal to an ETCData
            ' or VehicleType field.
            orderby = DataGrid.SortedColumn.DataPropertyName
        End If


        If DataGrid.SortOrder = System.Windows.Forms.SortOrder.Descending Then
            orderby = orderby & " DESC"

        End If

        ' Without a tie-break only the clicked column orders the rows.
        If Me.m_sortCondition <> "" Then
            Me.m_sort = orderby + "," + Me.m_sortCondition
        Else
            Me.m_sort = orderby
        End If

    End Sub

    ''' <summary>
    ''' Enter in either date picker runs the date-only search.
    ''' </summary>
    Private Sub StartDatePicker_KeyDown(sender As Object, e As KeyEventArgs) Handles StartDatePicker.KeyDown, EndDatePicker.KeyDown
        If e.KeyCode = Keys.Enter Then
            DateSearchButton.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' For the date column, drops the bottom border and keeps a top border only where the date
    ''' changes, so equal dates blanked by CellFormatting read as one merged block. The header and
    ''' row 0 exit after the bottom border is cleared.
    ''' </summary>
    Private Sub DataGrid_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGrid.CellPainting
        If (e.ColumnIndex = Col.LandingDate) Then
            e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None

            If (e.RowIndex < 1 OrElse e.ColumnIndex < 0) Then Exit Sub

            If Common.IsTheSameCellValue(Me.DataGrid(e.ColumnIndex, e.RowIndex), Me.DataGrid(e.ColumnIndex, e.RowIndex - 1)) Then
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            Else
                ' Restores the grid's normal top border where a new date begins.
                e.AdvancedBorderStyle.Top = DataGrid.AdvancedCellBorderStyle.Top
            End If
        End If

    End Sub


    ''' <summary>
    ''' Switches the MDI parent back to its main mode before closing; the cast needs the parent form
    ''' to be an MDIParentForm.
    ''' </summary>
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        CType(Me.ParentForm, MDIParentForm).Form_MainMode()
        Me.Close()
    End Sub

    Private Sub ETCSearchForm_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged

    End Sub

    ''' <summary>
    ''' Loads the default month search as soon as the form appears, which also sets m_sort before
    ''' any other query runs.
    ''' </summary>
    Private Sub ETCSearchForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.SearchResetButton.PerformClick()

    End Sub
End Class
