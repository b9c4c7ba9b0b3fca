' Stand-in for System.Diagnostics.Process.Start(fileName), which Mono 6 no longer hands to the
' desktop ("Cannot find the specified file" for a URL or a folder). It passes the URL or folder to
' xdg-open, as Mono once did, with a Windows path's backslashes made into slashes. Only the member
' that the program calls is here. Compiled in on Mono only.
Namespace Global.System.Diagnostics

    Public Class Process

        Public Shared Function Start(fileName As String) As Process
            If Not fileName.Contains("://") Then fileName = fileName.Replace("\", "/")
            ' The real Process class, which this one hides from the program's code.
            Dim real As Type = GetType(ProcessStartInfo).Assembly.GetType("System.Diagnostics.Process")
            Dim info As New ProcessStartInfo("xdg-open", """" & fileName & """") With {.UseShellExecute = False}
            real.GetMethod("Start", {GetType(ProcessStartInfo)}).Invoke(Nothing, {info})
            Return New Process
        End Function

    End Class

End Namespace
