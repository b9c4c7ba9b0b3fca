''' <summary>
''' Maintains driver records in the Driver table through a grid and three text boxes. DriverGridView
''' loads the rows whose Fg is 0 into the grid, and it runs again after every successful save or
''' delete. The edit button switches between add and edit mode: it copies the selected row into the
''' text boxes, keeps that row's key in EditNo and sets RegistType. The register handler reads
''' RegistType to choose between INSERT and UPDATE, then returns the form to add mode. Deleting sets
''' Fg to 1 instead of removing the row, so the grid query no longer returns it.
''' </summary>
Public Class DriverForm
    ''' <summary>
    ''' Key of the row loaded for editing; only the UPDATE built while in edit mode reads it.
    ''' </summary>
    Private EditNo As Integer
    ''' <summary>
    ''' Any value other than Add makes the register handler issue an UPDATE against EditNo.
    ''' </summary>
    Private RegistType As RegistTypes
    ''' <summary>
    ''' Grid column indexes in the same order as the SELECT columns, so reordering the query means
    ''' reordering these members.
    ''' </summary>
    Private Enum Col_Driver
        No
        Driver
        VehicleNo
        CardNo
    End Enum


    Private Sub DriverForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call DriverGridView()
        EditButton.Text = "編集"
        ToolTipText.SetToolTip(VehicleNoText, "車番が4桁に満たない場合は頭に0をつけないでください。" & Environment.NewLine & "例：「･1‐23」の場合は「123」")
        ToolTipText.SetToolTip(CardNoText, "車番が重複する場合に、カードNoを入力することで乗務員のさらなる区別ができます。")
        DataGrid.Focus()

    End Sub

    Private Sub DriverGridView()

        Dim Sql As String = " Select Driver.No, Driver.DriverName, Driver.VehicleNo, Driver.CardNo " _
                 & "FROM Driver " _
                 & "WHERE (((Driver.Fg) = 0));"

        Dim DataAdapter As New OleDb.OleDbDataAdapter(Sql, LocalCn)
        Dim DataTable As New DataTable

        ' If Fill fails, the message is shown and the grid keeps its previous contents.
        Try
            'データ取得
            DataAdapter.Fill(DataTable)

        Catch ex As Exception
            'エラー処理（エラーメッセージを表示して終了）
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try

        With DataGrid

            'オブジェクトクリア
            .Columns.Clear()

            .DataSource = DataTable

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            ' The key column is hidden but remains in the grid so the edit and delete handlers can
            ' read it.
            .Columns.Item(Col_Driver.No).Visible = False

            'ソートの種類
            For i As Integer = 0 To .ColumnCount - 1
                .Columns.Item(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            'ヘッダー名設定
            .Columns.Item(Col_Driver.Driver).HeaderText = "乗務員名"
            .Columns.Item(Col_Driver.VehicleNo).HeaderText = "車番"
            .Columns.Item(Col_Driver.CardNo).HeaderText = "ETCカード番号"

            .Columns.Item(Col_Driver.Driver).Width = 100
            .Columns.Item(Col_Driver.VehicleNo).Width = 100

        End With

    End Sub

    Private Sub DriverRegistButton_Click(sender As Object, e As EventArgs) Handles RegistButton.Click

        'Validation:空処理チェック
        If InputBlankCheck(DriverNameText, ErrProv) = False Then
            Exit Sub

        ElseIf CardNoText.Text.IndexOf("-") >= 0 Then

            ErrProv.SetError(CardNoText, "ハイフンは不要です")
            Exit Sub

        End If

        Dim Sql As String
        If RegistType = RegistTypes.Add Then
            Sql = "INSERT INTO Driver(DriverName,VehicleNo,CardNo) " _
           & "VALUES(? ,? ,? );"

        Else

            ' The key is put into the text while the field values go in as ? placeholders.
            Sql = "UPDATE Driver " _
                & "SET Driver.DriverName = ? " _
                & ",Driver.VehicleNo = ?" _
                & ",Driver.CardNo = ? " _
                & " WHERE (((Driver.[No])= " & EditNo & "));"

        End If

        Try
            Dim Cmd As New OleDb.OleDbCommand(Sql, LocalCn)
            ' OleDb matches ? placeholders by position, not by name, so these three calls must
            ' stay in the column order of both SQL strings.
            Cmd.Parameters.AddWithValue("@DriverName", DriverNameText.Text)
            Cmd.Parameters.AddWithValue("@VehicleNo", VehicleNoText.Text)
            Cmd.Parameters.AddWithValue("@CardNo", CardNoText.Text)

            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try

        ' Reached only on success, so a failed save keeps the typed values and the current mode.
        Call DriverGridView()

        RegistType = RegistTypes.Add

        EditButton.Text = "編集"
        DriverNameText.Text = ""
        VehicleNoText.Text = ""
        CardNoText.Text = ""

    End Sub

    Private Sub DriverGrid_DoubleClick(sender As Object, e As EventArgs) Handles DataGrid.DoubleClick
        ' Same as pressing the edit button, so in edit mode a double-click cancels instead of
        ' loading a row.
        EditButton.PerformClick()

    End Sub

    Private Sub DriverEditButton_Click(sender As Object, e As EventArgs) Handles EditButton.Click
        If DataGrid.CurrentCell Is Nothing Then
            Exit Sub
        End If

        ' The button caption is the mode flag, so its text must match the caption set in the other
        ' branch and on load.
        If EditButton.Text = "編集" Then

            EditNo = CInt(DataGrid.Item(Col_Driver.No, DataGrid.CurrentCell.RowIndex).Value)
            DriverNameText.Text = DataGrid.Item(Col_Driver.Driver, DataGrid.CurrentCell.RowIndex).Value.ToString
            VehicleNoText.Text = DataGrid.Item(Col_Driver.VehicleNo, DataGrid.CurrentCell.RowIndex).Value.ToString
            CardNoText.Text = DataGrid.Item(Col_Driver.CardNo, DataGrid.CurrentCell.RowIndex).Value.ToString

            RegistType = RegistTypes.Edit
            EditButton.Text = "ｷｬﾝｾﾙ"

        Else
            DriverNameText.Text = ""
            VehicleNoText.Text = ""
            CardNoText.Text = ""
            RegistType = RegistTypes.Add
            EditButton.Text = "編集"

        End If

    End Sub

    Private Sub DriverDeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButton.Click
        If DataGrid.CurrentCell Is Nothing Then
            Exit Sub
        End If

        ' For example, choosing No skips the update, but the grid is still refreshed below.
        If MessageBox.Show("乗務員：【" & DataGrid.Item(Col_Driver.Driver, DataGrid.CurrentCell.RowIndex).Value.ToString & "】" & Environment.NewLine & "削除してもよろしいですか？", "ETC Reborn", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim DeleteNo As Integer = CInt(DataGrid.Item(Col_Driver.No, DataGrid.CurrentCell.RowIndex).Value)

            ' Soft delete: the row stays in the table with Fg 1, which the grid query filters out.
            Dim sql As String = "UPDATE Driver " _
             & "SET Driver.Fg = 1 " _
             & " WHERE (((Driver.[No])= " & DeleteNo & "));"

            Try
                Dim Cmd As New OleDb.OleDbCommand(sql, LocalCn)

                Cmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ETC Reborn")
                Exit Sub
            End Try
        End If
        Call DriverGridView()

    End Sub

    Private Sub DriverNameText_KeyDown(sender As Object, e As KeyEventArgs) Handles DriverNameText.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next tab stop and wraps around at the last one.
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If

    End Sub

    Private Sub VehicleNoText_KeyDown(sender As Object, e As KeyEventArgs) Handles VehicleNoText.KeyDown

        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub CardNoText_KeyDown(sender As Object, e As KeyEventArgs) Handles CardNoText.KeyDown

        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click

        Me.Close()
    End Sub
End Class
