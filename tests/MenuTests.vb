Imports ETCReborn

''' <summary>
''' Tests of the main window's menu items: the version box, exit, and the options dialog. Each test
''' starts the program behind the login and clicks an item of the MDI parent. A d.OnDialog handler
''' reads or fills the form that opens. The options test starts the program twice in one process, so
''' it can see values saved by the first run come back in the second.
''' </summary>
<Collection("UI")>
Public Class MenuTests

    <Fact>
    Public Sub VersionMenuShowsAssemblyVersion()
        Fixture.ResetAppFolder()
        ' Declared outside the Using, so the value can still be asserted after the Dialogs object
        ' is disposed.
        Dim shown As String = Nothing
        Using d As New Dialogs
            Dim mdi = StartBehindLogin(d)
            d.OnDialog = Sub(f)
                             shown = CType(f, VersionForm).VersionLabel.Text
                             f.Close()
                         End Sub
            mdi.VersionMenu.PerformClick()
        End Using
        ' My.Application.Info reads the entry assembly: ETCReborn.exe when the program runs, the runner here.
        Assert.Equal("ETC Reborn  Ver." & Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString(), shown)
    End Sub

    <Fact>
    Public Sub ExitMenuClosesProgramAndDatabase()
        Fixture.ResetAppFolder()
        Using d As New Dialogs
            Dim mdi = StartBehindLogin(d)
            ' The start opened the local connection, and the exit must close it.
            Assert.Equal(ConnectionState.Open, Common.LocalCn.State)
            mdi.CloseMenu.PerformClick()
            ' Lets the close work through the queued window messages before Visible and the
            ' connection are checked.
            Application.DoEvents()
            Assert.False(mdi.Visible)
            Assert.Equal(ConnectionState.Closed, Common.LocalCn.State)
            ' Exiting asks no question and reports no error.
            Assert.Empty(d.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub OptionsAreSavedAndReadBackAtNextStartAndDefaultRestores()
        Fixture.ResetAppFolder()
        Using d As New Dialogs
            Dim mdi = StartBehindLogin(d)
            d.OnDialog = Sub(f)
                             Dim o = CType(f, OptionForm)
                             ' A value that is not the default, for each kind of control: the
                             ' time-out text, the top URL and two check boxes.
                             o.TimeOutText.Text = "9"
                             o.TopURLText.Text = "http://127.0.0.1:8080/top"
                             o.IndicationTollCheck.Checked = True
                             o.IndicationViewDisableCheck.Checked = True
                             o.OKButton.PerformClick()
                         End Sub
            mdi.OptionMenu.PerformClick()
            ' Ends the first run, so a second start in the same process can read back what OK
            ' saved.
            mdi.Close()
            Dialogs.DisposeForms()

            ' The next start reads option.config again.
            ETCReborn.Settings.Instance = New ETCReborn.Settings
            ' With Settings.Instance replaced, any value seen now must have come from the saved
            ' file.
            mdi = StartBehindLogin(d)
            Dim timeOut As String = Nothing, topURL As String = Nothing, toll As Boolean, viewDisable As Boolean
            Dim defaults As String = Nothing
            d.OnDialog = Sub(f)
                             Dim o = CType(f, OptionForm)
                             timeOut = o.TimeOutText.Text
                             topURL = o.TopURLText.Text
                             toll = o.IndicationTollCheck.Checked
                             viewDisable = o.IndicationViewDisableCheck.Checked
                             ' Default resets the form on screen. It sets the time-out from 9 to
                             ' 5, restores both default URLs, and checks distance and view-enable
                             ' in place of toll and view-disable.
                             o.DefaultButton.PerformClick()
                             defaults = String.Join("|", o.TimeOutText.Text, o.TopURLText.Text, o.LoginURLText.Text, o.IndicationDistanceCheck.Checked, o.IndicationViewEnableCheck.Checked)
                             o.Close()
                         End Sub
            mdi.OptionMenu.PerformClick()
            mdi.Close()

            Assert.Equal("9", timeOut)
            Assert.Equal("http://127.0.0.1:8080/top", topURL)
            Assert.True(toll)
            Assert.True(viewDisable)
            Assert.Equal("5|" & Common.TOP_URL_DEFAULT & "|" & Common.LOGIN_URL_DEFAULT & "|True|True", defaults)
        End Using
    End Sub

End Class
