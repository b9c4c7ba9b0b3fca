Imports System.Configuration
Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' ローカルDB（Access）、親PCの共有DB、クラウドDB（SQL Server）の接続。
''' </summary>
Module DB

    '' ローカルDB：無ければインストールフォルダのひな型をコピーして開く
    Public Function Initialize_LocalDB() As Boolean
        ' Both initializers set the shared LocalDBFile before calling Connect_LocalDB, which opens
        ' whatever path that field holds at the time.
        LocalDBFile = APPFOLDER & "\" & LOCAL_DBNAME
        Try
            If Not IO.File.Exists(LocalDBFile) Then
                ' The template is copied only when no file exists, so an existing local database
                ' is never overwritten. A failed copy returns False before any connection is
                ' tried.
                IO.File.Copy(Application.StartupPath & "\" & INSTALL_FILE & "\" & LOCAL_DBNAME, LocalDBFile)
            End If
        Catch ex As Exception
            ErrorCode.LastError = ErrorCode.ErrorType.DB_LocalConnect
            Return False
        End Try

        Return Connect_LocalDB(ErrorCode.ErrorType.DB_LocalConnect)
    End Function

    '' 子PC：親PCの共有フォルダのDBを開く
    Public Function Initialize_NetWorkDB() As Boolean
        ' The UNC path is built from Settings.Instance.NetworkParentPC, so the settings must be
        ' read before this runs. Nothing is copied here, so a missing file on the share fails at
        ' Open and is reported as DB_NetWorkConnect.
        LocalDBFile = "\\" & Settings.Instance.NetworkParentPC & "\" & APPFOLDERNAME & "\" & LOCAL_DBNAME
        Return Connect_LocalDB(ErrorCode.ErrorType.DB_NetWorkConnect)
    End Function

    ''' <summary>
    ''' errType lets one connect routine report local and network failures under different codes.
    ''' LastError is set only on failure and is not cleared on success.
    ''' </summary>
    Private Function Connect_LocalDB(ByVal errType As ErrorCode.ErrorType) As Boolean
        Try
            LocalCn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & LocalDBFile)
            LocalCn.Open()
        Catch ex As Exception
            ErrorCode.LastError = errType
            Return False
        End Try

        Return True
    End Function

    '' クラウドDB：接続文字列は設定（app.config の CloudDB）
    Public Function Initialize_CloudDB() As Boolean
        Try
            ' When no "CloudDB" entry exists, ConnectionStrings returns Nothing and reading its
            ' ConnectionString throws. That is caught below and reported as DB_CloudConnect.
            CloudCn = New SqlConnection(ConfigurationManager.ConnectionStrings("CloudDB").ConnectionString)
            CloudCn.Open()
        Catch ex As Exception
            ErrorCode.LastError = ErrorCode.ErrorType.DB_CloudConnect
            Return False
        End Try

        Return True
    End Function

    Public Sub DisConnect_LocalDB()
        ' Does nothing when no connection was ever created. LocalCn keeps referring to the closed
        ' connection afterwards.
        If LocalCn IsNot Nothing Then
            LocalCn.Close()
        End If
    End Sub

End Module
