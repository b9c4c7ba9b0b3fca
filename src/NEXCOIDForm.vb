Imports System.Data.SqlClient

''' <summary>
''' ETC利用照会サービスのユーザーID登録（クラウドの Nexco テーブル、この会社の行）。
''' </summary>
Public Class NEXCOIDForm
    ''' <summary>
    ''' Key of the row being edited, set by EditButton. It is passed to both statements, but only
    ''' the UPDATE SQL uses it.
    ''' </summary>
    Private EditNo As Integer
    ''' <summary>
    ''' Chooses INSERT or UPDATE in RegistButton_Click. It is switched by EditButton and set back to
    ''' Add after a successful save.
    ''' </summary>
    Private RegistType As RegistTypes
    ''' <summary>
    ''' Values are used as grid column indexes, so their order must match the column order of the
    ''' SELECT in NexcoGridView.
    ''' </summary>
    Private Enum Col_Nexco
        No
        UserID
        PassWord
    End Enum

    Private Sub NEXCOIDForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call NexcoGridView()
        EditButton.Text = TEXT_EDIT
        DataGrid.Focus()
    End Sub

    Private Sub NexcoGridView()
        ' Only this company's rows with Fg=0 are loaded, so rows soft-deleted by DeleteButton (Fg
        ' set to 1) drop out of the grid.
        Dim DataAdapter As New SqlDataAdapter("SELECT Nexco.No, Nexco.UserID, Nexco.PassWord FROM Nexco WHERE Nexco.CloudID=@CloudID AND Nexco.Fg=0 ORDER BY Nexco.No;", CloudCn)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@CloudID", Login.CloudID)
        Dim DataTable As New DataTable

        Try
            DataAdapter.Fill(DataTable)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            ' On a failed load the grid keeps its previous contents.
            Exit Sub
        End Try

        With DataGrid
            ' Columns are cleared so that binding the new table regenerates them, and the header
            ' texts and hidden key column below are then applied to those fresh columns.
            .Columns.Clear()
            .DataSource = DataTable
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            ' The key column is hidden but still read through Col_Nexco.No by edit and delete.
            .Columns.Item(Col_Nexco.No).Visible = False
            For i As Integer = 0 To .ColumnCount - 1
                ' With sorting off, the grid keeps the ORDER BY No order of the query.
                .Columns.Item(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .Columns.Item(Col_Nexco.UserID).HeaderText = "ユーザーID"
            .Columns.Item(Col_Nexco.PassWord).HeaderText = "パスワード"
        End With
    End Sub

    Private Sub RegistButton_Click(sender As Object, e As EventArgs) Handles RegistButton.Click
        ' OrElse stops at the first blank field, so the password is not checked, and gets no error
        ' mark, until the user ID is filled.
        If InputBlankCheck(UserIDText, ErrProv) = False OrElse InputBlankCheck(PassWordText, ErrProv) = False Then
            Exit Sub
        End If

        Dim Sql As String
        If RegistType = RegistTypes.Add Then
            Sql = "INSERT INTO Nexco(CloudID,UserID,PassWord,Fg) VALUES(@CloudID,@UserID,@PassWord,0);"
        Else
            ' CloudID is also in the WHERE, so the update can only touch a row of the logged-in
            ' company.
            Sql = "UPDATE Nexco SET UserID=@UserID,PassWord=@PassWord WHERE No=@No AND CloudID=@CloudID;"
        End If

        Try
            Dim Cmd As New SqlCommand(Sql, CloudCn)
            Cmd.Parameters.AddWithValue("@CloudID", Login.CloudID)
            Cmd.Parameters.AddWithValue("@UserID", UserIDText.Text)
            Cmd.Parameters.AddWithValue("@PassWord", PassWordText.Text)
            Cmd.Parameters.AddWithValue("@No", EditNo)
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try

        ' Only after a successful save does the form reload and return to add mode with empty
        ' inputs. On error it returns above, keeping the inputs and the mode for a retry.
        Call NexcoGridView()
        RegistType = RegistTypes.Add
        EditButton.Text = TEXT_EDIT
        UserIDText.Text = ""
        PassWordText.Text = ""
    End Sub

    Private Sub DataGrid_DoubleClick(sender As Object, e As EventArgs) Handles DataGrid.DoubleClick
        ' Double-click goes through the same toggle, so during an edit it cancels instead of
        ' loading another row.
        EditButton.PerformClick()
    End Sub

    Private Sub EditButton_Click(sender As Object, e As EventArgs) Handles EditButton.Click
        ' CurrentCell is Nothing when the grid has no rows.
        If DataGrid.CurrentCell Is Nothing Then Exit Sub

        ' The button text serves as the mode flag: TEXT_EDIT means no edit is in progress.
        If EditButton.Text = TEXT_EDIT Then
            EditNo = CInt(DataGrid.Item(Col_Nexco.No, DataGrid.CurrentCell.RowIndex).Value)
            ' A null cell becomes "" through ToString.
            UserIDText.Text = DataGrid.Item(Col_Nexco.UserID, DataGrid.CurrentCell.RowIndex).Value.ToString
            PassWordText.Text = DataGrid.Item(Col_Nexco.PassWord, DataGrid.CurrentCell.RowIndex).Value.ToString
            RegistType = RegistTypes.Edit
            EditButton.Text = TEXT_CANCEL
        Else
            UserIDText.Text = ""
            PassWordText.Text = ""
            RegistType = RegistTypes.Add
            EditButton.Text = TEXT_EDIT
        End If
    End Sub

    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButton.Click
        If DataGrid.CurrentCell Is Nothing Then Exit Sub

        ' Deletion only sets Fg=1, so the row stays in the table. The grid is reloaded whether or
        ' not the user confirms.
        If MessageBox.Show("ユーザーID：【" & DataGrid.Item(Col_Nexco.UserID, DataGrid.CurrentCell.RowIndex).Value.ToString & "】" & Environment.NewLine & "削除してもよろしいですか？", "ETC Reborn", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Try
                Dim Cmd As New SqlCommand("UPDATE Nexco SET Fg=1 WHERE No=@No AND CloudID=@CloudID;", CloudCn)
                Cmd.Parameters.AddWithValue("@No", CInt(DataGrid.Item(Col_Nexco.No, DataGrid.CurrentCell.RowIndex).Value))
                Cmd.Parameters.AddWithValue("@CloudID", Login.CloudID)
                Cmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ETC Reborn")
                ' On a failed update this returns before the reload.
                Exit Sub
            End Try
        End If
        Call NexcoGridView()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
End Class
