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
    Public Function StartBehindLogin(d As Dialogs, Optional cloudID As Integer = 1) As ETCReborn.MDIParentForm
        Dim other As Action(Of Form) = d.OnDialog
        d.OnDialog = Sub(f)
                         If TypeOf f Is ETCReborn.LoginForm Then
                             ETCReborn.Login.CloudID = cloudID
                             ETCReborn.Login.CompanyCode = "C0001"
                             ETCReborn.Login.CompanyName = "テスト運輸"
                             ETCReborn.Login.DeviceCode = "D0001"
                             CType(f, ETCReborn.LoginForm).OKFlg = True
                             f.Close()
                         Else
                             other(f)
                         End If
                     End Sub
        Dim mdi As New ETCReborn.MDIParentForm
        mdi.Show()
        Application.DoEvents()
        Return mdi
    End Function

    ''' <summary>The open form of that type (an MDI child or a modeless form).</summary>
    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

End Module
