' Lets the user choose a date range, fetch toll-usage records for each active account stored under
' the current CloudID through a WebForm, and review the rows flagged NewRead in a grid with totals
' below it. ReadStartButton_Click drives a run: it disables the input controls, resets the NewRead
' and ReadSyncFg flags in ETCData, then creates a fresh WebForm per account and sums the record
' counts it reports. GridView and SumView then read back only ETCData rows with NewRead True and
' Fg 0. The Col enum ties grid column positions to GridView's SELECT list, and every handler
' indexes cells through it. Double-clicking a mark column or picking a driver writes that change
' straight back to the ETCData row, matched by its hidden No.
Option Explicit On
Public Class ETCReadForm
    ''' <summary>
    ''' Positions of the grid columns, 0 to 20, in the same order as the fields in GridView's
    ''' SELECT. Handlers use these values directly as column indexes, so a field added to or moved
    ''' in that query needs the same change here.
    ''' </summary>
    Private Enum Col
        No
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
        CardNo
        Remarks
    End Enum

    ''' <summary>
    ''' WebForm for the account being read. It is set to Nothing between accounts and by
    ''' ReadCancelButton_Click, and ReadStatusUpdate checks for that before it reads from it.
    ''' </summary>
    Private wbForm As WebForm = New WebForm
    ''' <summary>
    ''' These three counters are summed over accounts whose ReadStart returned None, and
    ''' ReadEndForm(False) shows them.
    ''' </summary>
    Private readNewRecord As Integer = 0
    Private readOverlapRecord As Integer = 0
    Private deleteSyncRecord As Integer = 0
    ''' <summary>
    ''' Set by EditingControlShowing only when the driver combo starts editing, and cleared by
    ''' CellEndEdit after it saves. CellEndEdit does nothing while it is Nothing, so edits in other
    ''' cells are never written.
    ''' </summary>
    Private dataGridViewComboBox As DataGridViewComboBoxEditingControl = Nothing
    ''' <summary>
    ''' NewRead is cleared before the first GridView, so the grid opens with its columns built but
    ''' no rows. The default range is yesterday to today, and ReadEndForm(True) enables the controls
    ''' and leaves the count label blank.
    ''' </summary>
    Private Sub ETCReadForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Form_Initialize()
        ClearReadData()
        EnableDoubleBuffering(DataGrid)
        GridView()
        StartDatePicker.Value = Date.Today.AddDays(-1)
        EndDatePicker.Value = Date.Today
        ReadEndForm(True)
    End Sub
    Private Sub Form_Initialize()
        ' The 62-days-back date in this text is worked out once at load in yy/MM/dd form and is
        ' not refreshed while the form stays open.
        MessageLabel.Text = "ETCクレジットカード、ETCパーソナルカードは１５か月前まで" & Environment.NewLine &
                            "ETCコーポレートカードは、６２日前(" & Now.AddDays(-62).ToString("yy/MM/dd") & ")までのデータが読込できます" & Environment.NewLine &
                             Environment.NewLine &
                            "乗務員の変更がある場合は、該当の乗務員をクリック後、リストからお選びください"
        MDIForm_SizeAjust(Me)
    End Sub
    ''' <summary>
    ''' Runs one full read. The order is reset counters, lock the UI, clear NewRead, mark ReadSyncFg
    ''' for the range, log the read time, read each account, then refresh the grid and totals.
    ''' </summary>
    Private Sub ReadStartButton_Click(sender As Object, e As EventArgs) Handles ReadStartButton.Click
        'カウントをリセット
        readNewRecord = 0
        readOverlapRecord = 0
        deleteSyncRecord = 0

        ' Input controls are disabled before the long read, so dates and buttons cannot change
        ' while accounts are being processed.
        ReadStartForm()

        ' After this only rows that get NewRead set again during this run appear in GridView and
        ' SumView.
        ClearReadData()
        SetSyncFlg()

        'ETC利用照会、読込時間を記録する
        UpdateReadTime()
        Dim result As WebForm.ReadResultTypes
        ' Reads the login pairs for this CloudID where Fg is 0, ordered by No, so accounts are
        ' processed in that order. This query goes to CloudCn through SqlClient; the other queries
        ' in this form use LocalCn through OleDb.
        Dim sql As String = "Select Nexco.UserID,Nexco.PassWord FROM Nexco WHERE ((((Nexco.CloudID)=@CloudID)" &
                            " And (Nexco.Fg)=0)) ORDER BY Nexco.No;"
        Dim sqlCommand = New SqlClient.SqlCommand(sql, CloudCn)
        sqlCommand.Parameters.AddWithValue("@CloudID", CloudID)
        Dim sqlReader = sqlCommand.ExecuteReader
        Try
            ' With no accounts the run stops here. Exit Sub inside the Try still runs the Finally,
            ' so the reader is closed.
            If Not sqlReader.HasRows Then
                LastError = ErrorCode.ErrorType.WB_NexcoID
                MessageBox.Show("エラーコード：" & GetErrorCode() & Environment.NewLine & Environment.NewLine & "ユーザーIDが登録されていません。マスタの""ユーザーID登録""より「ETC利用照会サービス」で使用するユーザーIDとパスワードを登録してください。", "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ReadEndForm(True)
                Exit Sub
            End If
            While sqlReader.Read
                ' Each account gets its own WebForm with the same date range, so counts from one
                ' account never carry into the next.
                wbForm = New WebForm
                wbForm.UserID = sqlReader("UserID").ToString
                wbForm.Pass = sqlReader("Password").ToString
                wbForm.StartDate = StartDatePicker.Value
                wbForm.EndDate = EndDatePicker.Value
                wbForm.AcquisitionType = WebForm.AcquisitionTypes.Acquistition
                wbForm.Owner = Me

                result = wbForm.ReadStart
                ' The first account that does not finish normally (None) stops the loop. Later
                ' accounts are skipped and that account's counts are not added.
                If result <> WebForm.ReadResultTypes.None Then
                    ' wbForm can already be Nothing here if the cancel button ran during
                    ' ReadStart, so it is checked before closing.
                    If wbForm IsNot Nothing Then wbForm.Close()
                    Exit While
                End If
                readNewRecord += wbForm.NewRecord
                readOverlapRecord += wbForm.OverlapRecord
                deleteSyncRecord += wbForm.DeleteSyncRecord
                ' Closing and clearing wbForm between accounts makes ReadStatusUpdate return early
                ' until the next WebForm exists.
                wbForm.Close()
                wbForm = Nothing
            End While
        Catch ex As Exception

        Finally
            sqlReader.Close()
        End Try

        ' The grid and totals are refreshed even after a failure or cancel, showing whatever rows
        ' are already flagged NewRead.
        GridView()
        SumView()
        ' Counts are shown only when the last ReadStart returned None, which happens only when
        ' every account completed. Otherwise the count label is blanked.
        If result = WebForm.ReadResultTypes.None Then
            ReadEndForm(False)
        Else
            ReadEndForm(True)
        End If
        DataGrid.Focus()
    End Sub
    Private Sub ClearReadData()
        ' No WHERE clause, so every row's NewRead is cleared. False is concatenated into the SQL
        ' as its text. A failure is only shown, and the caller goes on.
        Dim sql As String = "UPDATE ETCData Set ETCData.NewRead = " & False & ";"
        Try
            Dim sqlCommand = New OleDb.OleDbCommand(sql, LocalCn)
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
        End Try
    End Sub

    ''' <summary>
    ''' 今回読込のデータをグリッドに表示します
    ''' </summary>
    Private Sub GridView()
        '今回読んだデータをグリッドに表示 
        Dim sql As String = "Select ETCData.[No], " &
                            "ETCData.LandingDate, " &
                            "ETCData.DepartTime, " &
                            "ETCData.LandingTime, " &
                            "ETCData.RequiredTime, " &
                            "ETCData.IndicationTime," &
                            "Val(ETCData.IndicationDistance) as IndicationDistance," &
                            "Val(ETCData.VehicleNo) as VehicleNo, " &
                            "ETCData.DriverName, " &
                            "ETCData.Departure, " &
                            "ETCData.Landing, " &
                            "ETCData.ChargeOriginal, " &
                            "ETCData.ChargeDiscount, " &
                            "ETCData.ChargeToll, " &
                            "VehicleType.VehicleName , " &
                            "IIf(ETCData.DemandType = 1,'●') as 式1, " &
                            "iif(ETCData.DemandType=2,'●') as 式2, " &
                            "iif(ETCData.DemandType=3,'●') as 式3, " &
                            "iif(ETCData.PaymentType=1,'▲') as 式4, " &
                            "ETCData.CardNo, " &
                            "ETCData.Remarks " &
                            "FROM ETCData INNER JOIN VehicleType ON ETCData.VehicleType = VehicleType.[No] " &
                            "WHERE (((ETCData.NewRead)= True) " &
                            "And ((ETCData.Fg)=0)) " &
                            "ORDER BY ETCData.LandingDate,format(ETCData.VehicleNo,""0000""), LandingTime;"

        ' The field order matches Col. Val turns the distance and vehicle-number text into
        ' numbers, so CellFormatting's "0" checks catch empty values. Each IIf has no false part,
        ' so a mark column is the symbol or Null. The inner join leaves out rows with no matching
        ' VehicleType. Rows sort by date, then by vehicle number padded to four digits (7 becomes
        ' 0007 and sorts before 0012), then by landing time.
        Dim sqlAdapter = New OleDb.OleDbDataAdapter(sql, LocalCn)
        Dim sqlTable = New DataTable
        Try
            ' If the fill fails, the method exits before Columns.Clear, so the grid keeps its
            ' previous contents.
            sqlAdapter.Fill(sqlTable)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try
        With DataGrid
            'グリッドのカラムをクリア
            .Columns.Clear()
            'グリッドにデータを流し込む
            .DataSource = sqlTable

            '列の横幅を自動調整
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            'すべての列を反復
            For i As Integer = 0 To DataGrid.ColumnCount - 1
                'ソート可能にする
                .Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                '読み取り専用
                .Columns(i).ReadOnly = True
                '複数行
                .Columns(i).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            Next

            'Noは隠す
            .Columns(Col.No).Visible = False
            ' The indication columns are hidden, not removed, so the Col indexes of the columns
            ' after them stay correct.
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
            .Columns(Col.CardNo).HeaderText = "カード番号"
            .Columns(Col.Remarks).HeaderText = "備考"

            '値に合わせてカラムのアライメントを設定
            .Columns(Col.LandingDate).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.DepartTime).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.LandingTime).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.RequiredTime).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.IndicationTime).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.IndicationDistance).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(Col.VehicleNo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.VehicleType).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(Col.ChargeOriginal).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The "c" format shows amounts in the current culture's currency style.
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

            '乗務員にコンボボックスを設定
            Dim combo As New DataGridViewComboBoxColumn
            ' The combo lists the first column of the driver table. DataPropertyName binds it to
            ' the DriverName field, so the cell value is the name text.
            Dim driver As DataTable = GetDriverTable()
            combo.Items.Clear()
            combo.DataSource = driver
            combo.DataPropertyName = sqlTable.Columns(Col.DriverName).ColumnName
            combo.Name = "乗務員名"
            combo.DisplayStyleForCurrentCellOnly = True
            combo.DisplayMember = driver.Columns(0).ColumnName
            ' Insert the combo at Col.DriverName and then drop the bound text column, which the
            ' insert pushed one place on. CellEndEdit recognises the combo by the name 乗務員名.
            .Columns.Insert(Col.DriverName, combo)
            ' Once the combo replaces the text column, this is the only column not left ReadOnly
            ' by the loop above, so the driver name is the only cell the user can edit.
            .Columns.RemoveAt(Col.DriverName + 1)
            .Columns(Col.DriverName).DataPropertyName = sqlTable.Columns(Col.DriverName).ColumnName
            .Columns(Col.DriverName).ReadOnly = False
            .Columns(Col.DriverName).SortMode = DataGridViewColumnSortMode.Automatic
            .Columns(Col.DriverName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            'カラムには横幅がデータに合わせて自動調整できる機能がある一方で、ユーザー操作によってカラムの横幅を勝手に変更してしまう
            '※日付が３行になったり、車番が３行になったり、片局まで長いため
            '横幅の初期設定は手動で行う
            .Columns(Col.LandingDate).Width = 70
            ' Widths are set here after the columns are built, because GridView rebuilds every
            ' column on each call.
            .Columns(Col.DepartTime).Width = 50
            .Columns(Col.LandingTime).Width = 50
            .Columns(Col.RequiredTime).Width = 50
            .Columns(Col.IndicationTime).Width = 50
            .Columns(Col.IndicationDistance).Width = 50
            .Columns(Col.VehicleNo).Width = 50
            .Columns(Col.VehicleType).Width = 50
            .Columns(Col.DriverName).Width = 100
            .Columns(Col.Demand).Width = 40
            .Columns(Col.Demand_Company).Width = 40
            .Columns(Col.Demand_Other).Width = 40
            .Columns(Col.Payment).Width = 40
            .Columns(Col.CardNo).Width = 100
            .Columns(Col.Remarks).Width = 120
            '行の高さを変更する
            .ColumnHeadersHeight = 50

            '部分的にフォントスタイルを変更する
            .Columns(Col.RequiredTime).DefaultCellStyle.Font = New Font(DataGrid.DefaultCellStyle.Font, DataGrid.DefaultCellStyle.Font.Style Or FontStyle.Bold)
        End With
    End Sub


    ''' <summary>
    ''' Runs for every cell as it is displayed. It rewrites shown values (e.Value) without changing
    ''' the stored data, and sets row colours from the mark columns.
    ''' </summary>
    Private Sub DataGrid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGrid.CellFormatting
        Dim dataView As DataGridView = CType(sender, DataGridView)

        'カラム:日付
        If e.ColumnIndex = Col.LandingDate AndAlso e.RowIndex > 0 Then
            If IsTheSameCellValue(DataGrid(e.ColumnIndex, e.RowIndex), DataGrid(e.ColumnIndex, e.RowIndex - 1)) Then
                e.Value = ""
                e.FormattingApplied = True
            End If
        End If
        'カラム:所要時間
        If e.ColumnIndex = Col.RequiredTime Then
            'もし"00:00"なら、"-"に変換して表示
            If DataGrid(e.ColumnIndex, e.RowIndex).Value.ToString = "00:00" _
            OrElse DataGrid(e.ColumnIndex, e.RowIndex).Value.ToString = "" Then
                ' A zero or empty required time is shown as "-" without changing the stored value.
                e.Value = "-"
                e.FormattingApplied = True
            End If
        End If
        '目安時間は所要時間と比較して早く終了は赤字表示
        If e.ColumnIndex = Col.RequiredTime Or e.ColumnIndex = Col.IndicationTime Then
            ' Both times are parsed as Date. If the indication time is later than the required
            ' time (required 01:10, indication 01:30), the required-time cell turns red. The
            ' colour is set on that cell's own Style, so it persists after formatting.
            Dim exp As Date
            Dim est As Date
            If Date.TryParse(dataView.Item(Col.RequiredTime, e.RowIndex).Value.ToString, exp) AndAlso
                Date.TryParse(dataView.Item(Col.IndicationTime, e.RowIndex).Value.ToString, est) AndAlso
                est > exp Then
                dataView.Item(Col.RequiredTime, e.RowIndex).Style.ForeColor = Color.Red
            End If
        End If

        'カラム:距離の初期値
        If e.ColumnIndex = Col.IndicationDistance Then
            ' Val gives 0 for a missing distance, and that is shown as "-".
            If DataGrid(e.ColumnIndex, e.RowIndex).Value.ToString = "0" Then
                e.Value = "-"
                e.FormattingApplied = True
            End If
        End If
        'カラム:車番の初期値
        If e.ColumnIndex = Col.VehicleNo Then
            ' Vehicle number 0, meaning no usable number, is shown blank.
            If DataGrid(e.ColumnIndex, e.RowIndex).Value.ToString = "0" Then
                e.Value = ""
                e.FormattingApplied = True
            End If
        End If

        ' Row colours come from whichever mark column is formatted. Demand gives light green.
        ' Demand_Company gives the white/whitesmoke alternation by row parity. Demand_Other gives
        ' bisque. Payment alone, with no demand mark, gives light blue. The colour goes on the
        ' row's default style, so it stays until another cell's formatting changes it.
        If e.ColumnIndex = Col.Demand Then
            If e.Value.ToString = "●" Then
                dataView.Rows(e.RowIndex).DefaultCellStyle.BackColor = ColorTranslator.FromOle(RGB(192, 255, 192))
                Exit Sub
            End If
        ElseIf e.ColumnIndex = Col.Demand_Company Then
            If e.Value.ToString = "●" Then
                If e.RowIndex Mod 2 = 0 Then
                    dataView.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                Else
                    dataView.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.WhiteSmoke
                End If
            End If
            ' This exit runs for Demand_Company whether or not it is marked, so the grey check
            ' below is reached only from the Demand and Demand_Other columns.
            Exit Sub
        ElseIf e.ColumnIndex = Col.Demand_Other Then
            If e.Value.ToString = "●" Then
                dataView.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Bisque
                Exit Sub
            End If
        ElseIf e.ColumnIndex = Col.Payment Then
            If e.Value.ToString = "▲" Then
                If dataView.Item(Col.Demand, e.RowIndex).Value.ToString = "" AndAlso
                   dataView.Item(Col.Demand_Company, e.RowIndex).Value.ToString = "" AndAlso
                   dataView.Item(Col.Demand_Other, e.RowIndex).Value.ToString = "" Then
                    dataView.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightBlue
                    Exit Sub
                End If
            End If
        End If
        ' Grey marks rows with no demand mark and no payment mark. A row where only a mark was
        ' removed keeps its old colour until this check runs for it.
        If e.ColumnIndex = Col.Demand OrElse e.ColumnIndex = Col.Demand_Company OrElse e.ColumnIndex = Col.Demand_Other Then
            '式１・式２・式３の全てが入っていない場合(空の場合)、背景色を灰色にする
            If dataView.Item(Col.Demand, e.RowIndex).Value.ToString = "" AndAlso
               dataView.Item(Col.Demand_Company, e.RowIndex).Value.ToString = "" AndAlso
               dataView.Item(Col.Demand_Other, e.RowIndex).Value.ToString = "" AndAlso
               dataView.Item(Col.Payment, e.RowIndex).Value.ToString = "" Then
                dataView.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightGray
            Else

            End If
        Else

        End If
    End Sub


    ''' <summary>
    ''' Toggles a mark in the double-clicked column. The three demand marks are mutually exclusive:
    ''' setting one clears the other two. Payment toggles on its own. Only these four columns write
    ''' to the database; any other column exits without a change.
    ''' </summary>
    Private Sub DataGrid_DoubleClick(sender As Object, e As EventArgs) Handles DataGrid.DoubleClick
        If DataGrid.CurrentCell Is Nothing Then Exit Sub

        Dim sql As String
        Dim typeValue As Integer
        Dim demandType As DemandTypes = DemandTypes.None
        Dim paymentType As PaymentTypes = PaymentTypes.None
        Dim currentRow = DataGrid.SelectedCells(0).RowIndex
        Dim currentCol = DataGrid.SelectedCells(0).ColumnIndex
        ' The record key comes from the hidden No column of the current row, so the update targets
        ' the ETCData row shown there.
        Dim currentNo = CInt(DataGrid(Col.No, DataGrid.CurrentCell.RowIndex).Value)
        If currentCol = Col.Demand Then

            '請求にマーク
            If DataGrid(Col.Demand, currentRow).Value.ToString = "●" Then
                DataGrid(Col.Demand, currentRow).Value = ""
                demandType = DemandTypes.None
            Else
                ' Example: double-clicking Demand_Company on a row whose Demand holds ● clears
                ' Demand, sets Demand_Company, and stores DemandTypes.Company.
                DataGrid(Col.Demand, currentRow).Value = "●"
                DataGrid(Col.Demand_Company, currentRow).Value = ""
                DataGrid(Col.Demand_Other, currentRow).Value = ""
                demandType = DemandTypes.Demand
            End If
        ElseIf currentCol = Col.Demand_Company Then
            '会社負担にマーク
            If DataGrid(currentCol, currentRow).Value.ToString = "●" Then
                DataGrid(Col.Demand_Company, currentRow).Value = ""
                demandType = DemandTypes.None
            Else
                DataGrid(Col.Demand, currentRow).Value = ""
                DataGrid(Col.Demand_Company, currentRow).Value = "●"
                DataGrid(Col.Demand_Other, currentRow).Value = ""
                demandType = DemandTypes.Company
            End If
        ElseIf currentCol = Col.Demand_Other Then
            'その他にマーク
            If DataGrid(currentCol, currentRow).Value.ToString = "●" Then
                DataGrid(Col.Demand_Other, currentRow).Value = ""
                demandType = DemandTypes.None
            Else
                DataGrid(Col.Demand, currentRow).Value = ""
                DataGrid(Col.Demand_Company, currentRow).Value = ""
                DataGrid(Col.Demand_Other, currentRow).Value = "●"
                demandType = DemandTypes.Other
            End If
        ElseIf currentCol = Col.Payment Then
            '支払にマーク
            If DataGrid(currentCol, currentRow).Value.ToString = "▲" Then
                DataGrid(Col.Payment, currentRow).Value = ""
                paymentType = PaymentTypes.None
            Else
                DataGrid(Col.Payment, currentRow).Value = "▲"
                paymentType = PaymentTypes.Payment
            End If
        End If
        ' The choice of column decides which field is updated: DemandType for the three demand
        ' columns, PaymentType for Payment. The enum value is stored as an Integer.
        If currentCol = Col.Demand OrElse currentCol = Col.Demand_Company OrElse currentCol = Col.Demand_Other Then
            sql = "UPDATE ETCData SET ETCData.DemandType = ?  WHERE (((ETCData.[No])= ?));"
            typeValue = CInt(demandType)
        ElseIf currentCol = Col.Payment Then
            sql = "UPDATE ETCData SET ETCData.PaymentType = ?  WHERE (((ETCData.[No])= ?));"
            typeValue = CInt(paymentType)
        Else
            Exit Sub
        End If
        Try
            Dim sqlCommand = New OleDb.OleDbCommand(sql, LocalCn)
            ' OleDb matches parameters by position, not by name, so these must be added in the
            ' same order as the ? marks.
            sqlCommand.Parameters.AddWithValue("@Type", typeValue)
            sqlCommand.Parameters.AddWithValue("@No", currentNo)
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try
        ' The cells were already changed in place above. Only the totals need re-querying, and
        ' CellFormatting recolours the row.
        SumView()

    End Sub
    ''' <summary>
    ''' Locks the inputs and shows progress and cancel for the length of a read. ReadEndForm undoes
    ''' each of these steps.
    ''' </summary>
    Private Sub ReadStartForm()
        ReadStatusLabel.Text = ""
        ReadProgress.Visible = True
        ReadRecordLabel.Text = ""

        ConditionGroup.Enabled = False
        Panel1.Enabled = False
        Panel2.Enabled = False
        ReadCancelButton.Visible = True
        ReadCancelButton.BringToFront()
        Me.BringToFront()
        Me.Cursor = Cursors.WaitCursor
    End Sub

    ''' <summary>
    ''' isInit True blanks the count label. False shows the summed counters; for example 12, 3 and 1
    ''' display as the new, already-read and async counts.
    ''' </summary>
    Private Sub ReadEndForm(isInit As Boolean)
        ReadStatusLabel.Text = ""
        ReadProgress.Visible = False
        If isInit Then
            ReadRecordLabel.Text = ""
        Else
            ReadRecordLabel.Text = "新規読込データ：" & readNewRecord & "件 読込済データ：" & readOverlapRecord & "件 非同期データ：" & deleteSyncRecord & "件"
        End If
        ConditionGroup.Enabled = True
        Panel1.Enabled = True
        Panel2.Enabled = True
        ReadCancelButton.Visible = False
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    '''  集計情報を作成
    ''' </summary>
    Private Sub SumView()
        ' Totals over the same rows as the grid. Count(IIf(cond,0)) counts only rows meeting cond,
        ' because IIf with no false part returns Null and Count skips Nulls. Each
        ' Sum(IIf(cond,amount,0)) adds the amounts of matching rows only.
        Dim sql As String = "Select Count(ETCData.[No]) As TotalNumber, " &
                            "Count(IIf([DemandType]=1,0)) AS DemandNumber, " &
                            "Count(IIf([DemandType]=2,0)) AS CompanyNumber, " &
                            "Count(IIf([DemandType]=3,0)) AS OtherNumber, " &
                            "Count(IIf([PaymentType]=1,0)) AS PaymentNumber , " &
                            "Sum(ETCData.ChargeOriginal) As TotalOriginal , " &
                            "Sum(IIf([DemandType]=1,ETCData.ChargeOriginal,0)) As DemandOriginal , " &
                            "Sum(IIf([DemandType]=2,ETCData.ChargeOriginal,0)) As CompanyOriginal, " &
                            "Sum(IIf([DemandType]=3,ETCData.ChargeOriginal,0)) As OtherOriginal, " &
                            "Sum(IIf([PaymentType]=1,ETCData.ChargeOriginal,0)) As PaymentOriginal , " &
                            "Sum(ETCData.ChargeDiscount) As TotalDiscnt , " &
                            "Sum(IIf([DemandType]=1,ETCData.ChargeDiscount,0)) As DemandDiscnt , " &
                            "Sum(IIf([DemandType]=2,ETCData.ChargeDiscount,0)) As CompanyDiscnt, " &
                            "Sum(IIf([DemandType]=3,ETCData.ChargeDiscount,0)) As OtherDiscnt, " &
                            "Sum(IIf([PaymentType]=1,ETCData.ChargeDiscount,0)) As PaymentDiscnt , " &
                            "Sum(ETCData.ChargeToll) As TotalToll , " &
                            "Sum(IIf([DemandType]=1,ETCData.ChargeToll,0)) As DemandToll , " &
                            "Sum(IIf([DemandType]=2,ETCData.ChargeToll,0)) As CompanyToll, " &
                            "Sum(IIf([DemandType]=3,ETCData.ChargeToll,0)) As OtherToll, " &
                            "Sum(IIf([PaymentType]=1,ETCData.ChargeToll,0)) As PaymentToll " &
                            "From ETCData " &
                            "WHERE (((ETCData.NewRead)= True) " &
                            "And ((ETCData.Fg)=0));"
        Dim sqlCommand = New OleDb.OleDbCommand(sql, LocalCn)
        Dim sqlReader = sqlCommand.ExecuteReader
        ' An aggregate without GROUP BY returns one row even when nothing matches. In that case
        ' the counts are 0 and the sums are Null.
        If sqlReader.HasRows = True Then
            sqlReader.Read()
            TotalNumberText.Text = sqlReader("TotalNumber").ToString
            DemandNumberText.Text = sqlReader("DemandNumber").ToString
            CompanyNumberText.Text = sqlReader("CompanyNumber").ToString
            OtherNumberText.Text = sqlReader("OtherNumber").ToString
            PaymentNumberText.Text = sqlReader("PaymentNumber").ToString
            ' CDec of a Null sum throws, so the catch sets all fifteen amount boxes to plain "0".
            ' A single failed conversion resets every amount, not just the one that failed.
            Try
                TotalOriginalText.Text = CDec(sqlReader("TotalOriginal")).ToString("C")
                DemandOriginalText.Text = CDec(sqlReader("DemandOriginal")).ToString("C")
                CompanyOriginalText.Text = CDec(sqlReader("CompanyOriginal")).ToString("C")
                OtherOriginalText.Text = CDec(sqlReader("OtherOriginal")).ToString("C")
                PaymentOriginalText.Text = CDec(sqlReader("PaymentOriginal")).ToString("C")
                TotalDiscntText.Text = CDec(sqlReader("TotalDiscnt")).ToString("C")
                DemandDiscntText.Text = CDec(sqlReader("DemandDiscnt")).ToString("C")
                CompanyDiscntText.Text = CDec(sqlReader("CompanyDiscnt")).ToString("C")
                OtherDiscntText.Text = CDec(sqlReader("OtherDiscnt")).ToString("C")
                PaymentDiscntText.Text = CDec(sqlReader("PaymentDiscnt")).ToString("C")
                TotalTollText.Text = CDec(sqlReader("TotalToll")).ToString("C")
                DemandTollText.Text = CDec(sqlReader("DemandToll")).ToString("C")
                CompanyTollText.Text = CDec(sqlReader("CompanyToll")).ToString("C")
                OtherTollText.Text = CDec(sqlReader("OtherToll")).ToString("C")
                PaymentTollText.Text = CDec(sqlReader("PaymentToll")).ToString("C")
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
        sqlReader.Close()
    End Sub
    ''' <summary>
    ''' Each of these four buttons moves a picker by one day. No check here keeps the start date at
    ''' or before the end date.
    ''' </summary>
    Private Sub StartDatePrevButton_Click(sender As Object, e As EventArgs) Handles StartDatePrevButton.Click
        StartDatePicker.Value = StartDatePicker.Value.AddDays(-1)
    End Sub

    Private Sub StartDateNextButton_Click(sender As Object, e As EventArgs) Handles StartDateNextButton.Click
        StartDatePicker.Value = StartDatePicker.Value.AddDays(1)
    End Sub

    Private Sub EndDatePrevButton_Click(sender As Object, e As EventArgs) Handles EndDatePrevButton.Click
        EndDatePicker.Value = EndDatePicker.Value.AddDays(-1)
    End Sub

    Private Sub EndDateNextButton_Click(sender As Object, e As EventArgs) Handles EndDateNextButton.Click
        EndDatePicker.Value = EndDatePicker.Value.AddDays(1)
    End Sub


    ''' <summary>
    ''' Having this handler stops the grid from showing its default error dialog. The empty Try
    ''' means any cell data error is ignored.
    ''' </summary>
    Private Sub DataGrid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGrid.DataError
        Try
            'エラー内容を確認し、必要な対処を行う
            'ただし、何もしなくても例外はスローされない
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' When the driver combo opens, its editing control is kept, named after the column, and tagged
    ''' with the row's No. CellEndEdit relies on both the name and the Tag.
    ''' </summary>
    Private Sub DataGrid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGrid.EditingControlShowing
        Dim dataView As DataGridView = CType(sender, DataGridView)
        Try
            'コンボボックスコントロールを取得
            If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
                '選択セルが"乗務員名"ならコントロールのTag属性にNoのセルの値を設定
                '値が空の行もあるために必要
                If dataView.CurrentCell.OwningColumn.Index = Col.DriverName Then
                    dataGridViewComboBox = CType(e.Control, DataGridViewComboBoxEditingControl)
                    dataGridViewComboBox.Name = dataView.CurrentCell.OwningColumn.Name
                    dataGridViewComboBox.Tag = dataView(Col.No, dataView.CurrentCell.RowIndex).Value
                End If
            End If
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Saves a driver change. It runs only after EditingControlShowing captured the combo, and it
    ''' checks the column name against the name set in GridView.
    ''' </summary>
    Private Sub DataGrid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid.CellEndEdit
        Dim dataView As DataGridView = CType(sender, DataGridView)
        Try
            If dataGridViewComboBox Is Nothing Then Exit Sub
            '編集を行ったセルが"乗務員名"かどうか
            If dataView.CurrentCell.OwningColumn.Name = "乗務員名" Then
                ' The row to update is taken from the Tag set when editing began, not from the
                ' grid position at the end of the edit.
                Dim sql = "UPDATE ETCData SET ETCData.DriverName = ?  WHERE (((ETCData.[No])= ?));"
                ' recordNo is the record No taken from Tag. The stored value is the combo's
                ' display text.
                Dim recordNo As Integer = CInt(dataGridViewComboBox.Tag)
                Try
                    Dim sqlCommand = New OleDb.OleDbCommand(sql, LocalCn)
                    sqlCommand.Parameters.AddWithValue("@DriverName", dataGridViewComboBox.Text)
                    sqlCommand.Parameters.AddWithValue("@No", recordNo)
                    sqlCommand.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "ETC Reborn")
                    ' On a failed update this exits before the field below is cleared, so the
                    ' combo reference stays set.
                    Exit Sub
                End Try
            End If
            ' Clearing the field means a later edit in a non-driver cell finds Nothing and writes
            ' nothing.
            dataGridViewComboBox = Nothing
        Catch ex As Exception
            Exit Sub
        End Try
        Exit Sub
    End Sub
    ''' <summary>
    ''' First clears ReadSyncFg on every row, then sets it on rows with Fg 0 whose LandingDate lies
    ''' within the picker range. If the clearing step fails, the marking step is skipped.
    ''' </summary>
    Private Sub SetSyncFlg()
        Dim sql As String = "UPDATE ETCData SET ETCData.ReadSyncFg = " & False & "; "

        Try
            Dim sqlCommand = New OleDb.OleDbCommand(sql, LocalCn)
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try
        sql = "UPDATE ETCData SET ETCData.ReadSyncFg = " & True & "  WHERE ((ETCData.LandingDate) >= ?) AND ((ETCData.LandingDate)<= ? ) AND ((ETCData.Fg)=0);"
        Try
            Dim sqlCommand = New OleDb.OleDbCommand(sql, LocalCn)
            ' Both range ends are passed as yy/MM/dd text, not as Date values.
            sqlCommand.Parameters.AddWithValue("@StartDate", StartDatePicker.Value.ToString("yy/MM/dd"))
            sqlCommand.Parameters.AddWithValue("@EndDate", EndDatePicker.Value.ToString("yy/MM/dd"))
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Public so code outside this form can refresh the progress display from the current wbForm.
    ''' </summary>
    Public Sub ReadStatusUpdate()

        ' DoEvents lets the form process pending clicks during the read, including the cancel
        ' button.
        Application.DoEvents()
        ' wbForm is set to Nothing between accounts and after cancelling, which the DoEvents above
        ' may have just done.
        If wbForm Is Nothing Then Exit Sub
        ReadStatusLabel.Text = wbForm.ReadStatus
        ' The counter is appended when either part is present. For example, course 3 and total
        ' "10" give the status text followed by "(3/10)".
        If wbForm.ReadTotalNum <> "" OrElse wbForm.ReadCourseNum <> 0 Then
            ReadStatusLabel.Text &= "(" & wbForm.ReadCourseNum.ToString & "/" & wbForm.ReadTotalNum & ")"
        End If
        ReadProgress.Value = wbForm.ReadProgress()
    End Sub

    ''' <summary>
    ''' Removes grid lines inside a run of equal dates. The bottom border is never drawn, so the
    ''' only separators are top borders, and those are drawn only where the date differs from the
    ''' row above.
    ''' </summary>
    Private Sub DataGrid_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGrid.CellPainting
        'カラム:日付 値が同一なら罫線を非表示
        If e.ColumnIndex = Col.LandingDate Then
            e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            ' The header row and row 0 have no row above to compare with. They exit after the
            ' bottom border is cleared.
            If e.RowIndex < 1 OrElse e.ColumnIndex < 0 Then
                Exit Sub
            End If
            If IsTheSameCellValue(DataGrid(e.ColumnIndex, e.RowIndex), DataGrid(e.ColumnIndex, e.RowIndex - 1)) Then
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            Else
                e.AdvancedBorderStyle.Top = DataGrid.AdvancedCellBorderStyle.Top
            End If
        End If
    End Sub


    ''' <summary>
    ''' The parent must be an MDIParentForm; with any other parent the CType fails. The parent
    ''' returns to its main mode before this form closes.
    ''' </summary>
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        CType(Me.ParentForm, MDIParentForm).Form_MainMode()
        Me.Close()
    End Sub

    ''' <summary>
    ''' After confirmation this sets the cancel flag and closes the current WebForm. Because it runs
    ''' through DoEvents during ReadStart, the account loop resumes after it and ends the run
    ''' through its result check.
    ''' </summary>
    Private Sub ReadCancelButton_Click(sender As Object, e As EventArgs) Handles ReadCancelButton.Click
        If MessageBox.Show("読込を中断しますが、よろしいですか？", "ETC Reborn", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        wbForm.ReadCancelFlg = True
        wbForm.Close()
        wbForm = Nothing
        ReadEndForm(True)
        DataGrid.Focus()
    End Sub

End Class
