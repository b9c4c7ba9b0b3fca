Imports System.IO
Imports ETCReborn

''' <summary>
''' Tests of the local database screens: the driver master, deleting stored rows by landing date,
''' and backup with restore. Each test empties the app folder, starts the program behind the login,
''' then sets d.OnDialog to drive the form that a button or menu opens. The handler copies what it
''' sees into locals, and those are asserted once the click has returned. Results are checked on
''' screen and also by SQL on the database, through Scalar and Query.
''' </summary>
<Collection("UI")>
Public Class LocalDataTests

    <Fact>
    Public Sub DriverMasterListsAddsChangesDeletesAndRefusesEmptyName()
        Fixture.ResetAppFolder()
        Using d As New Dialogs
            StartBehindLogin(d)
            ' The handler fills these locals. The starting Nothing and -1 make the assertions fail
            ' if the handler never ran.
            Dim emptyError As String = Nothing, listed As String = Nothing, changed As String = Nothing
            Dim afterDelete As Integer = -1
            d.OnDialog = Sub(f)
                             Dim df = CType(f, DriverForm)
                             ' A register with every field empty adds nothing and sets the error
                             ' provider text on the name box.
                             df.RegistButton.PerformClick()
                             emptyError = df.ErrProv.GetError(df.DriverNameText)
                             df.DriverNameText.Text = "山田"
                             df.VehicleNoText.Text = "123"
                             df.CardNoText.Text = "1234"
                             df.RegistButton.PerformClick()
                             ' Columns 1 to 3 of the first grid row hold the name, vehicle number
                             ' and card number just registered.
                             listed = String.Join("|", df.DataGrid(1, 0).Value, df.DataGrid(2, 0).Value, df.DataGrid(3, 0).Value)
                             df.DriverNameText.Text = "佐藤"
                             ' A second register with only the name changed adds 佐藤 as a new row,
                             ' which becomes row 1 below.
                             df.RegistButton.PerformClick()
                             df.DataGrid.CurrentCell = df.DataGrid(1, 0)
                             ' Edit loads row 0 (山田), so the next register changes that row
                             ' instead of adding one.
                             df.EditButton.PerformClick()
                             ' Another driver deleted while 山田 is edited.
                             df.DataGrid.CurrentCell = df.DataGrid(1, 1)
                             ' Deleting 佐藤 here must leave the edit of 山田 in place.
                             df.DeleteButton.PerformClick()
                             df.DriverNameText.Text = "山田太郎"
                             df.RegistButton.PerformClick()
                             ' Row 0 now reads 山田太郎, which shows the register updated the edited
                             ' row instead of appending one.
                             changed = df.DataGrid(1, 0).Value.ToString()
                             df.DataGrid.CurrentCell = df.DataGrid(1, 0)
                             df.DeleteButton.PerformClick()
                             ' Both drivers are gone from the grid, yet the two asserts below find
                             ' their rows still in the table.
                             afterDelete = df.DataGrid.RowCount
                             df.CloseButton.PerformClick()
                         End Sub
            ' The assertions below rely on the handler having run to its CloseButton before this
            ' click returns.
            OpenForm(Of MainForm).DriverMasterButton.PerformClick()

            Assert.Equal("空白は登録できません", emptyError)
            Assert.Equal("山田|123|1234", listed)
            Assert.Equal("山田太郎", changed)
            Assert.Equal(0, afterDelete)
            ' Deleting only hides the row (Fg=1).
            Assert.Equal(1L, Scalar("SELECT Count(*) FROM Driver WHERE Fg=1 AND DriverName='山田太郎'"))
            ' The delete made mid-edit also only hides its row.
            Assert.Equal(1L, Scalar("SELECT Count(*) FROM Driver WHERE Fg=1 AND DriverName='佐藤'"))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteDataRemovesRowsInLandingRangeAfterTwoConfirmations()
        Fixture.ResetAppFolder()
        Using d As New Dialogs
            Dim mdi = StartBehindLogin(d)
            ' Four rows with 03/04 missing. The inclusive range 03/02 to 03/03 matches two of them
            ' and leaves 03/01 and 03/05.
            AddRow(#2024/03/01#, "1", 1000)
            AddRow(#2024/03/02#, "1", 1000)
            AddRow(#2024/03/03#, "1", 1000)
            AddRow(#2024/03/05#, "1", 1000)
            d.OnDialog = Sub(f)
                             Dim dd = CType(f, DeleteDataForm)
                             dd.StartDatePicker.Value = #2024/03/02#
                             dd.EndDatePicker.Value = #2024/03/03#
                             dd.DeleteButton.PerformClick()
                             dd.Close()
                         End Sub
            mdi.DeleteMenu.PerformClick()

            Assert.True(d.Saw("削除対象データが2件見つかりました"))
            Assert.True(d.Saw("データ削除に成功しました"))
            ' The stored LandingDate text has the yy/MM/dd form, so 2024/03/01 reads as 24/03/01.
            Assert.Equal("24/03/01|24/03/05", String.Join("|", LandingDates()))
        End Using
    End Sub

    <Fact>
    Public Sub BackupCopiesDatabaseOutAndRestoreBringsItsRowsBack()
        Fixture.ResetAppFolder()
        Dim backup As String = Path.Combine(Path.GetTempPath(), "etcreborn_backup.bak")
        ' Removing any earlier file means File.Exists below proves this run wrote the backup.
        File.Delete(backup)
        Using d As New Dialogs
            Dim mdi = StartBehindLogin(d)
            AddRow(#2024/03/01#, "1", 1000)
            ' One handler serves both file dialogs. The save dialog is recognised by its title,
            ' and both get the same path, so the restore reads the copy just written.
            d.OnDialog = Sub(f) Dialogs.ChooseFile(If(f.Text = mdi.sfd.Title, CType(mdi.sfd, FileDialog), mdi.ofd), backup)
            mdi.BackUpMenu.PerformClick()
            Assert.True(File.Exists(backup))

            ' This row is added after the backup, so seeing only 24/03/01 after the restore proves
            ' the database was replaced by the copy.
            AddRow(#2024/03/02#, "1", 1000)
            mdi.RestreMenu.PerformClick()
            Assert.True(d.Saw("復元に成功しました"))
            Assert.Equal("24/03/01", String.Join("|", LandingDates()))

            ' A copy that fails (the chosen folder or file gone by then) gives its error.
            d.Messages.Clear()
            ' The folder exists while the save dialog is answered and is deleted right after, so
            ' it is gone by the time the backup copies.
            Dim gone As String = Path.Combine(Path.GetTempPath(), "etcreborn_gone")
            Directory.CreateDirectory(gone)
            d.OnDialog = Sub(f)
                             Dialogs.ChooseFile(mdi.sfd, Path.Combine(gone, "x.bak"))
                             Directory.Delete(gone)
                         End Sub
            mdi.BackUpMenu.PerformClick()
            d.OnDialog = Sub(f) Dialogs.ChooseFile(mdi.ofd, backup)
            ' The confirmation callback deletes the chosen backup and answers Yes, so the restore
            ' goes ahead on a file that is no longer there.
            d.Answer = Function(text)
                           If text.Contains("本当に復元してよろしいですか") Then File.Delete(backup)
                           Return DialogResult.Yes
                       End Function
            mdi.RestreMenu.PerformClick()
            ' Neither operation may report success, and each error must name its own path. The
            ' joined messages are shown if an assertion fails.
            Assert.False(d.Saw("に成功しました"), String.Join("/", d.Messages))
            Assert.True(d.Saw(Path.Combine(gone, "x.bak")), String.Join("/", d.Messages))
            Assert.True(d.Saw(backup), String.Join("/", d.Messages))
            ' A failed restore leaves the program on its open local connection.
            Assert.Equal(ConnectionState.Open, Common.LocalCn.State)
        End Using
    End Sub

    Private Function LandingDates() As IEnumerable(Of String)
        ' The rows are ordered by the LandingDate text, so the yy/MM/dd form sorts them by date.
        Return Query("SELECT LandingDate FROM ETCData ORDER BY LandingDate").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString())
    End Function

End Class
