Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Shared set-up of the app folder (CommonApplicationData\ETCReborn) for the tests.</summary>
Public Module Fixture

    Public ReadOnly AppFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "ETCReborn")

    ''' <summary>Empties the app folder, so the program starts as on a new PC.</summary>
    Public Sub ResetAppFolder()
        If Directory.Exists(AppFolder) Then Directory.Delete(AppFolder, True)
        Directory.CreateDirectory(AppFolder)
    End Sub

End Module
