''' <summary>
''' Shows the logged-in account in a two-column grid, with a label in column 0 and its value in
''' column 1. On load, GridView creates one fixed row per Row member and fills it from Login. It
''' then appends one row per Device record for the current CloudID. CellPainting tints the three
''' header rows, and for the two headers that have a blank value cell it hides the border between
''' the cells.
''' </summary>
Public NotInheritable Class AccountForm

    ''' <summary>
    ''' Each member's value is the grid row index it occupies, so members must stay in display order
    ''' with DeviceCodeHeader last, because device rows are appended after it.
    ''' </summary>
    Private Enum Row As Integer
        AccountHeader
        CompanyCode
        CompanyName
        DeviceCode
        DeviceRegistHeader
        DeviceRegistNum
        DeviceCodeHeader
    End Enum

    Private Sub AccountForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "アカウント情報"

        GridView()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub GridView()

        With (Me.DataGrid)
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            .Rows.Clear()
            .Rows.Add()
            ' Row 0 plus its copies gives one fixed row per Row member; with seven members that is
            ' six copies, making rows 0 through 6.
            .Rows.AddCopies(0, [Enum].GetNames(GetType(Row)).Length() - 1)
        End With

        DataGrid(0, Row.AccountHeader).Value = "ログイン情報"
        DataGrid(1, Row.AccountHeader).Value = ""

        DataGrid(0, Row.CompanyCode).Value = "会社コード"
        DataGrid(1, Row.CompanyCode).Value = Login.CompanyCode

        DataGrid(0, Row.CompanyName).Value = "会社名"
        DataGrid(1, Row.CompanyName).Value = Login.CompanyName

        DataGrid(0, Row.DeviceCode).Value = "デバイスコード"
        DataGrid(1, Row.DeviceCode).Value = Login.DeviceCode

        DataGrid(0, Row.DeviceRegistHeader).Value = "デバイスコード登録状況"
        DataGrid(1, Row.DeviceRegistHeader).Value = ""

        DataGrid(0, Row.DeviceRegistNum).Value = "登録可能デバイスコード数"
        DataGrid(1, Row.DeviceRegistNum).Value = Login.GetDeviceRegistNum()


        DataGrid(0, Row.DeviceCodeHeader).Value = "デバイスコード"
        DataGrid(1, Row.DeviceCodeHeader).Value = "登録PC名"

        Dim sSQL As String = "SELECT Device.DeviceCode,Device.PCName From Device where Device.CloudID=@CloudID and Device.Fg=0;"

        Dim cmd As New SqlClient.SqlCommand(sSQL, Common.CloudCn)
        cmd.Parameters.AddWithValue("@CloudID", Login.CloudID)

        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()

        'データを取得できれば
        Dim i_GridRowNo As Integer = 1
        If dr.HasRows = True Then

            While dr.Read
                DataGrid.Rows.Add()

                ' Rows.Add appends at the end, so with i_GridRowNo starting at 1 the first device
                ' lands on row 7 and the second on row 8, each matching the row just added.
                DataGrid(0, Row.DeviceCodeHeader + i_GridRowNo).Value = dr("DeviceCode").ToString
                DataGrid(1, Row.DeviceCodeHeader + i_GridRowNo).Value = dr("PCName").ToString

                i_GridRowNo += 1
            End While
        End If

        'DataReaderを閉じる
        dr.Close()

    End Sub

    Private Sub DataGrid_CellPainting(sender As Object, _
     e As DataGridViewCellPaintingEventArgs) _
     Handles DataGrid.CellPainting

        If e.RowIndex = Row.AccountHeader OrElse _
            e.RowIndex = Row.DeviceRegistHeader OrElse _
            e.RowIndex = Row.DeviceCodeHeader Then
            e.CellStyle.BackColor = _
                ColorTranslator.FromOle(RGB(192, 255, 192))
        End If

        If e.RowIndex = Row.AccountHeader OrElse _
          e.RowIndex = Row.DeviceRegistHeader Then
            If e.ColumnIndex = 0 Then
                ' Removing column 0's right border lets the section title read as one band across
                ' both cells; DeviceCodeHeader keeps its border because it carries two captions.
                e.AdvancedBorderStyle.Right = _
                    DataGridViewAdvancedCellBorderStyle.None
            End If
        End If

    End Sub

End Class
