''' <summary>
''' Deletes ETCData rows whose LandingDate falls within the picked range, inclusive at both ends,
''' after two confirmations. The click handler first counts the matching rows and stops on zero or
''' on a query error. Otherwise it shows the count for a second confirmation, then runs a DELETE
''' with the same WHERE clause and parameters.
''' </summary>
Public Class DeleteDataForm

    Private Sub DeleteDataForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both pickers start at the current moment, so once formatted the default range covers
        ' only today's date.
        StartDatePicker.Value = Now
        EndDatePicker.Value = Now
    End Sub


    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButton.Click
        Dim S_FROMYMD As String = ""
        Dim S_TOYMD As String = ""

        Dim sSQL As String = ""
        Dim sWSQL As String = ""

        Dim cmd As OleDb.OleDbCommand

        Dim dr As OleDb.OleDbDataReader = Nothing

        Dim I_COUNT As Integer = 0

        ' The bounds are passed as strings with two-digit years, which drops the time of day.
        S_FROMYMD = StartDatePicker.Value.ToString("yy/MM/dd")
        S_TOYMD = EndDatePicker.Value.ToString("yy/MM/dd")

        If MessageBox.Show("データの削除を開始してよろしいですか？", "ETC Reborn", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        sWSQL = "((ETCData.LandingDate) >= ?) AND ((ETCData.LandingDate)<= ?)"

        sSQL = "SELECT Count(ETCData.[No]) AS S1 FROM ETCData WHERE " & sWSQL & ";"

        '削除対象件数の取得
        cmd = New OleDb.OleDbCommand(sSQL, Common.LocalCn)
        ' OLE DB binds ? placeholders by position and ignores parameter names, so the FROM value
        ' must be added before the TO value, both here and in the delete command.
        cmd.Parameters.AddWithValue("@FROMYMD", S_FROMYMD)
        cmd.Parameters.AddWithValue("@TOYMD", S_TOYMD)
        Try
            dr = cmd.ExecuteReader

            If dr.HasRows = True Then
                dr.Read()
                I_COUNT = dr("S1")
            End If

        Catch ex As Exception
            ' A failed count shows its error, and nothing is deleted.
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        Finally
            If dr IsNot Nothing Then
                dr.Close()
            End If
        End Try


        '削除件数0件は正常終了
        If I_COUNT <= 0 Then
            MessageBox.Show("削除対象データがありません。", "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        If MessageBox.Show("削除対象データが" & I_COUNT.ToString & "件見つかりました。" & _
                        System.Environment.NewLine & _
                        System.Environment.NewLine & _
                        "本当に削除してよろしいですか？", "ETC Reborn", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        '削除処理
        sSQL = "Delete FROM ETCData WHERE " & sWSQL & ";"

        Try
            ' The delete reuses sWSQL and the same bound values, so it targets the rows the
            ' earlier count matched unless the data changed between the two statements.
            cmd = New OleDb.OleDbCommand(sSQL, Common.LocalCn)
            cmd.Parameters.AddWithValue("@FROMYMD", S_FROMYMD)
            cmd.Parameters.AddWithValue("@TOYMD", S_TOYMD)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try

        MessageBox.Show("データ削除に成功しました。", "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

End Class
