Imports System.IO
Imports ETCReborn

''' <summary>
''' Tests of sharing one database between a parent PC and child PCs through a share path.
''' MakeParentShare builds a folder holding a fresh copy of the installed database and links it
''' where the share name resolves. SaveNetwork writes the network type and parent PC into the
''' settings file and drops the in-memory settings, so the next start reads them as a real start
''' does. The tests then check the option dialog's parent list and database check, and where a child
''' start puts its data.
''' </summary>
<Collection("UI")>
Public Class NetworkTests

    ''' <summary>
    ''' The parent PC srv's share \\srv\ETCReborn: /srv/ETCReborn (MONO_IOMAP) linked to a folder
    ''' that stands for the parent's app folder, holding a new database.
    ''' </summary>
    Private Shared Function MakeParentShare() As String
        ' Recreated on each call, so the parent database always starts from the installed copy.
        Dim parent As String = Path.Combine(Path.GetTempPath(), "etcreborn_parent")
        If Directory.Exists(parent) Then Directory.Delete(parent, True)
        Directory.CreateDirectory(parent)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "InstallFile", "ETCDB.mdb"), Path.Combine(parent, "ETCDB.mdb"))
        Run("mkdir", "-p /srv")
        ' -sfn replaces a link left by an earlier run instead of creating a new link inside the
        ' old target.
        Run("ln", "-sfn " & parent & " /srv/ETCReborn")
        ' Returns the real path, so a test can query the parent database directly.
        Return Path.Combine(parent, "ETCDB.mdb")
    End Function

    Private Shared Sub SaveNetwork(type As NetworkTypes, parentPC As String)
        ' Makes sure the app folder exists before the settings file is written into it.
        Common.CreateAppFolder()
        ETCReborn.Settings.Instance.NetworkType = type
        ETCReborn.Settings.Instance.NetworkParentPC = parentPC
        ETCReborn.Settings.SaveSettingFile()
        ' A fresh instance makes the next start read the file just saved.
        ETCReborn.Settings.Instance = New ETCReborn.Settings
    End Sub

    <Fact>
    Public Sub OptionChildPicksParentFromListAndChecksItsDatabase()
        Fixture.ResetAppFolder()
        MakeParentShare()
        Dim cloud = StartCloud()
        Try
            Using d As New Dialogs
                ' cloud:=True makes the login handler open the cloud database that the PC list is
                ' read from.
                Dim mdi = StartBehindLogin(d, cloud:=True)
                ' This PC's first login registered it as D0001; the list holds the company's other PCs.
                Login.SetDeviceRegist()
                Dim items As String = Nothing
                d.OnDialog = Sub(f)
                                 Dim o = CType(f, OptionForm)
                                 o.OptionTab.SelectedTab = o.NetworkTab
                                 o.NetworkChildRadio.Checked = True
                                 ' ComboBox has no PerformClick, so the protected OnClick is
                                 ' invoked by reflection, as a user's click into the list would
                                 ' raise it.
                                 GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(o.NetworkParentPCCombo, New Object() {EventArgs.Empty})
                                 items = String.Join("|", o.NetworkParentPCCombo.Items.Cast(Of Object))
                                 o.NetworkParentPCCombo.SelectedIndex = 0
                                 ' Index 0 is srv, whose share exists, so this check gives the
                                 ' success message.
                                 o.NetworkParentDBCheckButton.PerformClick()
                                 ' No share answers for nopc, so the check reports the missing
                                 ' folder and names the path built from the typed name.
                                 o.NetworkParentPCCombo.Text = "nopc"
                                 o.NetworkParentDBCheckButton.PerformClick()
                                 o.Close()
                             End Sub
                mdi.OptionMenu.PerformClick()
                Assert.Equal("srv", items)
                ' One message per check, in the order the checks ran.
                Assert.Equal(2, d.Messages.Count)
                Assert.Equal("接続に成功しました。", d.Messages(0))
                Assert.Contains("親PCのデータベースフォルダが見つかりません", d.Messages(1))
                Assert.Contains("\\nopc\ETCReborn", d.Messages(1))
            End Using
        Finally
            ' Stopped even when an assertion fails, so its port is free for the next test.
            cloud.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ChildStartsOnTheParentsDatabaseAndStatusShowsTheConnectType()
        Fixture.ResetAppFolder()
        Dim parentDB = MakeParentShare()
        ' Saved before the start, so the start itself picks up child mode.
        SaveNetwork(NetworkTypes.Child, "srv")
        Using d As New Dialogs
            Dim mdi = StartBehindLogin(d)
            Assert.Equal("接続タイプ：クライアント", mdi.ConnectTypeStatus.Text)
            ' Added through the driver screen, so the write goes by whatever database the child
            ' opened.
            AddDriver(d, "子機の乗務員", "7", "")
            Assert.Equal("\\srv\ETCReborn\ETCDB.mdb", Common.LocalDBFile)
            ' Reading the parent file through its real path proves the child's write landed there.
            Assert.Equal(1L, TestData.Scalar("SELECT Count(*) FROM Driver WHERE DriverName='子機の乗務員'", parentDB))
            ' A child start creates no database of its own in the app folder.
            Assert.False(File.Exists(Path.Combine(AppFolder, "ETCDB.mdb")))
            ' Closes this run before the same process starts again as the parent.
            mdi.CloseMenu.PerformClick()
        End Using

        ' A parent names no parent PC.
        SaveNetwork(NetworkTypes.Parent, "")
        Using d As New Dialogs
            Assert.Equal("接続タイプ：サーバー", StartBehindLogin(d).ConnectTypeStatus.Text)
        End Using
    End Sub

End Class
