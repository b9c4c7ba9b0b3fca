Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Shared set-up of the app folder and of a start behind the login.</summary>
Public Module Fixture

    Public ReadOnly AppFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "ETCReborn")

    ''' <summary>Empties the app folder, so the program starts as on a new PC.</summary>
    Public Sub ResetAppFolder()
        If Directory.Exists(AppFolder) Then Directory.Delete(AppFolder, True)
        Directory.CreateDirectory(AppFolder)
        ETCReborn.Settings.Instance = New ETCReborn.Settings
    End Sub

    ''' <summary>
    ''' Starts the program (MDIParentForm, as My.Application does) and answers its login dialog
    ''' with what a successful login sets, since the licence check refuses every company here.
    ''' Other dialogs go to the handler the test gave.
    ''' </summary>
    Public Function StartBehindLogin(d As Dialogs, Optional cloud As Boolean = False) As ETCReborn.MDIParentForm
        Dim other As Action(Of Form) = d.OnDialog
        d.OnDialog = Sub(f)
                         If TypeOf f Is ETCReborn.LoginForm Then
                             If cloud Then Assert.True(ETCReborn.DB.Initialize_CloudDB())
                             ETCReborn.Login.CloudID = 1
                             ETCReborn.Login.CompanyCode = "C0001"
                             ETCReborn.Login.CompanyName = "テスト運輸"
                             ETCReborn.Login.DeviceCode = "D0001"
                             CType(f, ETCReborn.LoginForm).OKFlg = True
                             f.Close()
                         Else
                             other(f)
                         End If
                     End Sub
        ' The default instance, as My.Application starts it and the forms refer to it.
        Dim mdi As ETCReborn.MDIParentForm = ETCReborn.My.MyProject.Forms.MDIParentForm
        mdi.Show()
        Application.DoEvents()
        Return mdi
    End Function

    ''' <summary>
    ''' Starts the cloud stand-in (stubs/CloudServer) on the port of the tests' CloudDB setting,
    ''' with a fresh copy of its seed data.
    ''' </summary>
    Public Function StartCloud() As CloudServer.TdsServer
        Dim db As String = Path.Combine(Path.GetTempPath(), "etcreborn_cloud_test.db")
        File.Delete(db)
        Dim server As New CloudServer.TdsServer(14331, db)
        server.Start()
        Return server
    End Function

    ''' <summary>
    ''' Starts the toll site stand-in (stubs/SiteServer) on the port that tests/run's http_proxy
    ''' names, and points the LoginURL setting at it.
    ''' </summary>
    Public Function StartSite(Optional moreRows As IEnumerable(Of String) = Nothing) As SiteServer.Site
        Dim data As String = Path.Combine(Path.GetTempPath(), "etcreborn_usage.txt")
        File.WriteAllLines(data, File.ReadAllLines(Path.Combine(SiteServer.Site.Folder, "usage.txt")).Concat(If(moreRows, {})))
        Dim server As New SiteServer.Site(18081, data)
        server.Start()
        ETCReborn.Settings.Instance.LoginURL = "http://127.0.0.1:18081/etc/R?funccode=1013000000&nextfunc=1013000000"
        Return server
    End Function

    ''' <summary>
    ''' Makes BROWSER a script that records what xdg-open hands it, and returns a function that
    ''' waits for and reads the record.
    ''' </summary>
    Public Function RecordBrowser() As Func(Of String)
        Dim record As String = Path.Combine(Path.GetTempPath(), "etcreborn_browser.log")
        Dim script As String = Path.Combine(Path.GetTempPath(), "etcreborn_browser.sh")
        File.Delete(record)
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$1"" >> " & record & vbLf)
        Run("chmod", "+x " & script)
        Environment.SetEnvironmentVariable("BROWSER", script)
        Return Function()
                   For i As Integer = 1 To 100
                       If File.Exists(record) Then Exit For
                       Threading.Thread.Sleep(100)
                   Next
                   Dim text As String = If(File.Exists(record), File.ReadAllText(record).Trim(), "")
                   File.Delete(record)
                   Return text
               End Function
    End Function

    ''' <summary>Runs a command to its end, through the real Process class (the program's stand-in hides its name).</summary>
    Public Sub Run(fileName As String, arguments As String)
        Dim real As Type = GetType(ProcessStartInfo).Assembly.GetType("System.Diagnostics.Process")
        Dim started As Object = real.GetMethod("Start", {GetType(ProcessStartInfo)}).Invoke(Nothing, {New ProcessStartInfo(fileName, arguments) With {.UseShellExecute = False}})
        CallByName(started, "WaitForExit", CallType.Method)
    End Sub

    ''' <summary>The open form of that type (an MDI child or a modeless form).</summary>
    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>Double-clicks a grid cell: makes it current and raises the grid's DoubleClick.</summary>
    Public Sub DoubleClickCell(grid As DataGridView, column As Integer, row As Integer)
        grid.CurrentCell = grid(column, row)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Double-clicks a grid cell through the grid's CellDoubleClick.</summary>
    Public Sub CellDoubleClick(grid As DataGridView, column As Integer, row As Integer)
        grid.CurrentCell = grid(column, row)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, New Object() {New DataGridViewCellEventArgs(column, row)})
    End Sub

    ''' <summary>Picks a value in a grid's combo-box cell as a user does: edit, choose, leave.</summary>
    Public Sub ChooseInCell(grid As DataGridView, column As Integer, row As Integer, value As String)
        grid.CurrentCell = grid(column, row)
        grid.BeginEdit(True)
        Dim combo = CType(grid.EditingControl, ComboBox)
        combo.SelectedIndex = combo.FindStringExact(value)
        grid.EndEdit()
    End Sub

    ''' <summary>The values of one grid column, top to bottom.</summary>
    Public Function ColumnValues(grid As DataGridView, column As Integer) As String
        Return String.Join("|", grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(column).Value.ToString()))
    End Function

    ''' <summary>Adds a driver to the master through the driver screen.</summary>
    Public Sub AddDriver(d As Dialogs, name As String, vehicleNo As String, cardNo As String)
        Dim other As Action(Of Form) = d.OnDialog
        d.OnDialog = Sub(f)
                         Dim df = CType(f, ETCReborn.DriverForm)
                         df.DriverNameText.Text = name
                         df.VehicleNoText.Text = vehicleNo
                         df.CardNoText.Text = cardNo
                         df.RegistButton.PerformClick()
                         df.Close()
                     End Sub
        OpenForm(Of ETCReborn.MainForm).DriverMasterButton.PerformClick()
        d.OnDialog = other
    End Sub

End Module
