Imports System.Reflection

''' <summary>
''' Answers the modal dialogs that the forms open (message boxes and the program's own dialogs)
''' from a WinForms timer, which ticks inside their modal loops on the test's thread.
''' Message boxes are recorded and answered Yes/OK unless Answer says otherwise.
''' </summary>
Public NotInheritable Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Called for each message box text; returns the button to press.</summary>
    Public Answer As Func(Of String, DialogResult) = Function(text) DialogResult.Yes
    ''' <summary>Called with the program's own topmost modal form.</summary>
    Public OnDialog As Action(Of Form) = Sub(f) f.Close()

    Private ReadOnly m_Timer As New Timer With {.Interval = 100}
    Private ReadOnly m_Handling As New HashSet(Of Form)

    Public Sub New()
        AddHandler m_Timer.Tick, AddressOf Tick
        m_Timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        Dim top As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        ' A dialog being handled may open a message box; that one is answered on a later tick.
        If top Is Nothing OrElse m_Handling.Contains(top) Then Exit Sub

        If top.GetType().Name = "MessageBoxForm" Then
            Dim text As String = CStr(top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(top))
            Messages.Add(text)
            top.DialogResult = Answer(text)
        Else
            ' Run from the message loop, not inside this tick, so that the message boxes the
            ' handler's clicks open are answered by later ticks.
            m_Handling.Add(top)
            top.BeginInvoke(New Action(Sub()
                                           Try
                                               OnDialog(top)
                                           Catch ex As Exception
                                               ' Recorded, so that the test's assertions show it, and
                                               ' the dialog closed, so that the test goes on.
                                               Messages.Add("EXCEPTION " & ex.ToString())
                                               top.Close()
                                           Finally
                                               m_Handling.Remove(top)
                                           End Try
                                       End Sub))
        End If
    End Sub

    ''' <summary>Types the path into an open file dialog (Mono's own form) and presses its button.</summary>
    Public Shared Sub ChooseFile(dialog As FileDialog, path As String)
        Dim field = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
        CType(field("fileNameComboBox"), ComboBox).Text = path
        CType(field("openSaveButton"), Button).PerformClick()
    End Sub

    ''' <summary>True when a recorded message contains the text.</summary>
    Public Function Saw(text As String) As Boolean
        Return Messages.Any(Function(m) m.Contains(text))
    End Function

    ''' <summary>Stops answering and disposes every form the test left open.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Stop()
        m_Timer.Dispose()
        DisposeForms()
    End Sub

    ''' <summary>Disposes every open form, as the end of the program does.</summary>
    Public Shared Sub DisposeForms()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            Try
                f.Dispose()
            Catch ex As ArgumentException
                ' Mono's MDI may try to activate a disabled sibling while a child goes away.
            End Try
        Next
    End Sub
End Class
