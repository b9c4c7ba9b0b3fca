Imports ETCReborn

<Collection("UI")>
Public Class StartTests

    <Fact>
    Public Sub StartShowsLoginThatReportsEmptyCompanyCodeAndRefusesLogin()
        Fixture.ResetAppFolder()
        Dim loginShown As Boolean = False
        Dim emptyCodeError As String = Nothing

        Using d As New Dialogs
            d.OnDialog = Sub(f)
                             Dim login = TryCast(f, LoginForm)
                             If login Is Nothing Then f.Close() : Return
                             If Not loginShown Then
                                 loginShown = True
                                 login.CompanyCodeText.Text = ""
                                 login.OKButton.PerformClick()
                                 emptyCodeError = login.ErrProv.GetError(login.CompanyCodeText)
                                 login.CompanyCodeText.Text = "C0001"
                                 login.DeviceCodeText.Text = "D0001"
                                 login.OKButton.PerformClick()
                             Else
                                 login.CloseButton.PerformClick()
                             End If
                         End Sub
            Dim mdi As MDIParentForm = ETCReborn.My.MyProject.Forms.MDIParentForm
            mdi.Show()
            Application.DoEvents()

            Assert.True(loginShown)
            Assert.Equal("会社コードを入力してください", emptyCodeError)
            Assert.True(d.Saw("ログインに失敗しました"))

            ' The cancelled login ends in Application.Exit, whose quit message Mono leaves queued
            ' for the next message loop: a modal loop here takes it, so later tests' dialogs run.
            d.OnDialog = Sub(f) f.Close()
            Using drain As New Form
                drain.ShowDialog()
            End Using
        End Using
    End Sub

End Class
