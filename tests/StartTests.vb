Imports ETCReborn

<Collection("UI")>
Public Class StartTests

    ''' <summary>
    ''' Answers the login screen with the given attempts (company code, device code) and records
    ''' the error mark of an empty field; the last answer cancels.
    ''' </summary>
    Private Shared Function AnswerLogin(d As Dialogs, attempts As String()()) As List(Of String)
        ' The list is filled later, as the app shows its dialogs, not before this function
        ' returns. The caller reads it only after the form is shown.
        Dim marks As New List(Of String)
        Dim n As Integer = 0
        d.OnDialog = Sub(f)
                         Dim login = TryCast(f, LoginForm)
                         ' Any other form is closed at once, so the flow returns to the next login
                         ' attempt.
                         If login Is Nothing Then f.Close() : Return
                         If n < attempts.Length Then
                             login.CompanyCodeText.Text = attempts(n)(0)
                             login.DeviceCodeText.Text = attempts(n)(1)
                             login.OKButton.PerformClick()
                             ' Both fields' error texts are joined, so one entry shows which field
                             ' was marked. An empty entry means the attempt failed some other way.
                             marks.Add(login.ErrProv.GetError(login.CompanyCodeText) & login.ErrProv.GetError(login.DeviceCodeText))
                             ' Cleared so that the next attempt records only its own marks.
                             login.ErrProv.Clear()
                             n += 1
                         Else
                             login.CloseButton.PerformClick()
                         End If
                     End Sub
        Return marks
    End Function

    <Fact>
    Public Sub StartShowsLoginThatReportsEachErrorAndRefusesTheLicence()
        Fixture.ResetAppFolder()
        Dim cloud = StartCloud()
        Try
            Using d As New Dialogs
                ' Five attempts: empty company code, empty device code, an unknown company, a
                ' company that cannot be used, then a valid one whose trial has ended. A sixth
                ' showing of the login is cancelled.
                Dim marks = AnswerLogin(d, {({"", "D0001"}), ({"C0001", ""}), ({"X9999", "D0001"}), ({"C0002", "D0001"}), ({"C0001", "D0001"})})
                Dim mdi As MDIParentForm = ETCReborn.My.MyProject.Forms.MDIParentForm
                mdi.Show()
                Application.DoEvents()

                ' Only the two empty-field attempts mark a field. The other three fail with
                ' messages instead.
                Assert.Equal({"会社コードを入力してください", "デバイスコードを入力してください", "", "", ""}, marks)
                Assert.True(d.Saw("会社コードに誤りがあります"))
                Assert.True(d.Saw("入力した会社コードは現在使用できません。"))
                Assert.True(d.Saw("お試し期間が【2020/03/31】に終了しているため、ログインできません。"))
                ' A refused login saves no codes.
                Assert.Equal("", ETCReborn.Settings.Instance.CompanyCode)
            End Using
        Finally
            ' Stopped in Finally so that a failing assert does not leave it running for later
            ' tests.
            cloud.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub SavedAutoLoginIsRefusedTheSameWay()
        Fixture.ResetAppFolder()
        Common.CreateAppFolder()
        ETCReborn.Settings.Instance.AutoLogin = True
        ETCReborn.Settings.Instance.CompanyCode = "C0001"
        ETCReborn.Settings.Instance.DeviceCode = "D0001"
        ETCReborn.Settings.SaveSettingFile()
        ' A fresh object replaces the one just set, so the codes cannot simply remain in memory
        ' from this setup.
        ETCReborn.Settings.Instance = New ETCReborn.Settings
        Dim cloud = StartCloud()
        Try
            Using d As New Dialogs
                Dim prefilled As String = Nothing
                Dim marks = AnswerLogin(d, {({"C0001", "D0001"})})
                ' The handler AnswerLogin installed, kept so the wrapper below can pass each
                ' dialog on to it.
                Dim answer As Action(Of Form) = d.OnDialog
                d.OnDialog = Sub(f)
                                 ' Only the first showing of the login is recorded, before
                                 ' AnswerLogin overwrites its fields.
                                 If prefilled Is Nothing AndAlso TypeOf f Is LoginForm Then prefilled = CType(f, LoginForm).CompanyCodeText.Text & "/" & CType(f, LoginForm).DeviceCodeText.Text
                                 answer(f)
                             End Sub
                ETCReborn.My.MyProject.Forms.MDIParentForm.Show()
                Application.DoEvents()

                ' The saved login did not pass, so the login screen came up with the saved codes.
                Assert.Equal("C0001/D0001", prefilled)
                Assert.True(d.Saw("お試し期間が【2020/03/31】に終了しているため、ログインできません。"))
            End Using
        Finally
            cloud.Stop()
        End Try
    End Sub

End Class
