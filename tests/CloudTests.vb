Imports ETCReborn

<Collection("UI")>
Public Class CloudTests

    ''' <summary>
    ''' Joins each row as first cell "=" second cell, rows split by "|". An empty second cell
    ''' concatenates as "", so a heading row reads "ログイン情報=" and a data row reads "会社コード=C0001".
    ''' </summary>
    Private Shared Function Cells(grid As DataGridView) As String
        Return String.Join("|", grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value & "=" & r.Cells(1).Value))
    End Function

    <Fact>
    Public Sub AccountMenuShowsCompanyDeviceAndTheCloudDeviceList()
        ' The app folder is reset before the cloud starts so that no earlier test's settings or
        ' database change the results. Stopping the cloud in Finally keeps a failed assertion from
        ' leaving it running for the next test.
        Fixture.ResetAppFolder()
        Dim cloud = StartCloud()
        Try
            Using d As New Dialogs
                Dim mdi = StartBehindLogin(d, cloud:=True)
                Dim shown As String = Nothing
                ' The account form opens modally. The Dialogs timer runs this handler inside that
                ' modal loop, so shown is filled, and the form closed, before PerformClick
                ' returns.
                d.OnDialog = Sub(f)
                                 shown = Cells(CType(f, AccountForm).DataGrid)
                                 f.Close()
                             End Sub
                mdi.AccountMenu.PerformClick()
                Assert.Equal("ログイン情報=|会社コード=C0001|会社名=テスト運輸|デバイスコード=D0001|デバイスコード登録状況=|登録可能デバイスコード数=3|デバイスコード=登録PC名|D0001=|D0002=srv|D0003=", shown)
            End Using
        Finally
            cloud.Stop()
        End Try
    End Sub

    ''' <summary>The device code rules behind the login (the licence check refuses before them on the screen).</summary>
    <Fact>
    Public Sub DeviceCodeIsCheckedAgainstThisPCAndRegisteredOnce()
        Fixture.ResetAppFolder()
        Dim cloud = StartCloud()
        Try
            ' The order is needed: the company check sets the CloudID that the device checks use.
            Assert.True(DB.Initialize_CloudDB())
            ' The company check sets CloudID even for the ended trial that refuses the login.
            Login.CompanyCode = "C0001"
            Assert.Equal(Login.LoginErrTypes.Trial_End, Login.CheckLogin_CompanyCode())
            Dim check = Function(code As String)
                            Login.DeviceCode = code
                            Return Login.CheckLogin_DeviceCode()
                        End Function
            Assert.Equal(Login.LoginErrTypes.DeviceCode_None, check("D9999"))
            Assert.Equal(Login.LoginErrTypes.DeviceCode_Already, check("D0002"))
            Assert.Equal(Login.LoginErrTypes.DeviceCode_NewUser, check("D0001"))
            ' Registering between the two checks of D0001 turns DeviceCode_NewUser into Success.
            ' After that, the free code D0003 is refused as DeviceCode_OtherUse, with D0001
            ' reported in DeviceCode_OtherUse.
            Login.SetDeviceRegist()
            Assert.Equal(Login.LoginErrTypes.Success, check("D0001"))
            Assert.Equal(Login.LoginErrTypes.DeviceCode_OtherUse, check("D0003"))
            Assert.Equal("D0001", Login.DeviceCode_OtherUse)
        Finally
            cloud.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub NexcoIDMasterListsAddsChangesDeletesAndRefusesEmptyFields()
        Fixture.ResetAppFolder()
        Dim cloud = StartCloud()
        Try
            Using d As New Dialogs
                StartBehindLogin(d, cloud:=True)
                Dim listed As New List(Of String)
                Dim emptyPass As String = Nothing
                d.OnDialog = Sub(f)
                                 Dim n = CType(f, NEXCOIDForm)
                                 listed.Add(ColumnValues(n.DataGrid, 1))
                                 n.UserIDText.Text = "new01"
                                 ' Registering with only the user ID filled must leave the list
                                 ' unchanged and put the error on the password box, as the second
                                 ' and fourth assertions check.
                                 n.RegistButton.PerformClick()
                                 emptyPass = n.ErrProv.GetError(n.PassWordText)
                                 n.PassWordText.Text = "secret"
                                 n.RegistButton.PerformClick()
                                 listed.Add(ColumnValues(n.DataGrid, 1))
                                 ' The indexer takes the column and then the row, so this selects
                                 ' column 1 of the third row (new01) for editing. The later (1, 0)
                                 ' selects corp01 for deletion.
                                 n.DataGrid.CurrentCell = n.DataGrid(1, 2)
                                 n.EditButton.PerformClick()
                                 n.UserIDText.Text = "new02"
                                 n.RegistButton.PerformClick()
                                 listed.Add(ColumnValues(n.DataGrid, 1) & "/" & ColumnValues(n.DataGrid, 2))
                                 n.DataGrid.CurrentCell = n.DataGrid(1, 0)
                                 n.DeleteButton.PerformClick()
                                 listed.Add(ColumnValues(n.DataGrid, 1))
                                 ' Closing through the form's own button ends its modal loop, so
                                 ' the NEXCOID button's click returns and the assertions below
                                 ' run.
                                 n.CloseButton.PerformClick()
                             End Sub
                OpenForm(Of MainForm).NEXCOIDMasterButton.PerformClick()

                Assert.Equal("空白は登録できません", emptyPass)
                Assert.Equal({"corp01|credit01", "corp01|credit01|new01", "corp01|credit01|new02/pass01|pass02|secret", "credit01|new02"}, listed)
            End Using
        Finally
            cloud.Stop()
        End Try
    End Sub

End Class
