''' <summary>
''' 外部のレポートプログラムを CreateObject で作り、名前で操作します。
''' 作れない（インストールされていない）場合、SetValue は False を返します。
''' </summary>
Public Class Report

    Public Const PROGID As String = "ReportWriter.Application"

    ''' <summary>
    ''' Nothing when the ProgID could not be created; SetValue then returns False without calling
    ''' anything.
    ''' </summary>
    Private m_Report As Object = Nothing

    Public Sub New()
        Try
            m_Report = CreateObject(PROGID)
        Catch ex As Exception
            m_Report = Nothing
        End Try
    End Sub

    '' メソッド（ShowWindow, SetItemValue, SetDataDbCommand, Open）またはプロパティ（Title, visible）
    Public Function SetValue(ByVal name As String, ByVal ParamArray args() As Object) As Boolean
        If m_Report Is Nothing Then Return False

        Try
            ' The name is tried first as a method. Only a MissingMemberException leads to a retry
            ' as a property assignment, so one call covers both kinds; any other failure returns
            ' False.
            CallByName(m_Report, name, CallType.Method, args)
        Catch ex As MissingMemberException
            Try
                CallByName(m_Report, name, CallType.Let, args)
            Catch ex2 As Exception
                Return False
            End Try
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    '' レポートのウィンドウを前面に
    Public Sub ForeGround(ByVal title As String)
        Try
            ' AppActivate matches a window by its title; an error when no window matches is
            ' ignored.
            AppActivate(title)
        Catch ex As Exception
        End Try
    End Sub

End Class
