Imports System.Data.SqlClient

''' <summary>
''' クラウドの IDTable（会社）と Device（PC）によるログインとライセンスの確認。
''' </summary>
Module Login

    Public Enum LoginErrTypes
        Success
        CompanyCode_None
        Trial_End
        UseStop
        DeviceCode_None
        DeviceCode_Already
        DeviceCode_OtherUse
        DeviceCode_NewUser
    End Enum

    ''' <summary>
    ''' This state is shared by the check functions. CheckLogin_CompanyCode fills CloudID,
    ''' CompanyName, TrialFg and TrialDate, and CheckLogin_DeviceCode and the Device updates then
    ''' filter on CloudID, so the company check must run first.
    ''' </summary>
    Public CloudID As Integer = 0
    Public CompanyCode As String = ""
    Public CompanyName As String = ""
    Public DeviceCode As String = ""
    ''' <summary>
    ''' Set only when CheckLogin_DeviceCode returns DeviceCode_OtherUse; it then holds the active
    ''' code already tied to this PC.
    ''' </summary>
    Public DeviceCode_OtherUse As String = ""
    Public PCName As String = Environment.MachineName
    Public TrialFg As Boolean = False
    Public TrialDate As Date

    '' 会社コードの確認（お試し期間、利用停止を含む）
    Public Function CheckLogin_CompanyCode() As LoginErrTypes
        Dim cmd As New SqlCommand("SELECT IDTable.No,IDTable.CompanyName,IDTable.TrialFg,IDTable.TrialDate,IDTable.Fg From IDTable where IDTable.CompanyCode=@CompanyCode;", Common.CloudCn)
        cmd.Parameters.AddWithValue("@CompanyCode", CompanyCode)

        Using dr As SqlDataReader = cmd.ExecuteReader()
            ' With no matching company this returns before any field is changed, so values from an
            ' earlier check remain.
            If Not dr.Read() Then Return LoginErrTypes.CompanyCode_None

            ' The fields are filled before the Fg and trial checks, so they hold the company's
            ' data even when the result is UseStop or Trial_End.
            CloudID = CInt(dr("No"))
            CompanyName = dr("CompanyName").ToString
            TrialFg = CBool(dr("TrialFg"))
            TrialDate = CDate(dr("TrialDate"))

            ' Any nonzero Fg means stopped. It is tested before the trial, so a stopped company
            ' whose trial has also expired gets UseStop.
            If CInt(dr("Fg")) <> 0 Then Return LoginErrTypes.UseStop
            ' The trial includes its last day: with TrialDate on the 10th, logging in on the 10th
            ' succeeds and on the 11th gives Trial_End.
            If TrialFg AndAlso TrialDate < Date.Today Then Return LoginErrTypes.Trial_End
        End Using

        Return LoginErrTypes.Success
    End Function

    '' デバイスコードの確認
    Public Function CheckLogin_DeviceCode() As LoginErrTypes
        Dim registPC As String

        Dim cmd As New SqlCommand("SELECT Device.PCName From Device where Device.CloudID=@CloudID and Device.DeviceCode=@DeviceCode and Device.Fg=0;", Common.CloudCn)
        cmd.Parameters.AddWithValue("@CloudID", CloudID)
        cmd.Parameters.AddWithValue("@DeviceCode", DeviceCode)
        Using dr As SqlDataReader = cmd.ExecuteReader()
            ' Rows with nonzero Fg are filtered out, so a disabled code reads the same as one that
            ' does not exist.
            If Not dr.Read() Then Return LoginErrTypes.DeviceCode_None
            registPC = dr("PCName").ToString
        End Using

        ' A null PCName reads as "" through DBNull.ToString. Same PC gives Success, another PC
        ' gives DeviceCode_Already, and an unassigned code falls through to the check of whether
        ' this PC already holds a different code.
        If registPC = PCName Then Return LoginErrTypes.Success
        If registPC <> "" Then Return LoginErrTypes.DeviceCode_Already

        '未登録のデバイスコード：このPCに別のコードが登録済みか
        cmd = New SqlCommand("SELECT Device.DeviceCode From Device where Device.CloudID=@CloudID and Device.PCName=@PCName and Device.Fg=0;", Common.CloudCn)
        cmd.Parameters.AddWithValue("@CloudID", CloudID)
        cmd.Parameters.AddWithValue("@PCName", PCName)
        Using dr As SqlDataReader = cmd.ExecuteReader()
            If dr.Read() Then
                DeviceCode_OtherUse = dr("DeviceCode").ToString
                Return LoginErrTypes.DeviceCode_OtherUse
            End If
        End Using

        ' The code is unassigned and this PC holds none, so the caller may claim it with
        ' SetDeviceRegist.
        Return LoginErrTypes.DeviceCode_NewUser
    End Function

    '' このPCをデバイスコードに登録
    Public Sub SetDeviceRegist()
        ' The WHERE checks neither Fg nor the stored PCName, so any PC name already saved on that
        ' row is replaced.
        ExecuteDevice("UPDATE Device SET PCName=@PCName,LoginTime=@Time where CloudID=@CloudID and DeviceCode=@DeviceCode;")
    End Sub

    '' ログイン時間の記録
    Public Sub UpdateLoginTime()
        ExecuteDevice("UPDATE Device SET LoginTime=@Time where CloudID=@CloudID and DeviceCode=@DeviceCode;")
    End Sub

    '' ETC利用照会の読込時間の記録
    Public Sub UpdateReadTime()
        ExecuteDevice("UPDATE Device SET ReadTime=@Time where CloudID=@CloudID and DeviceCode=@DeviceCode;")
    End Sub

    Private Sub ExecuteDevice(ByVal sql As String)
        Dim cmd As New SqlCommand(sql, Common.CloudCn)
        cmd.Parameters.AddWithValue("@PCName", PCName)
        cmd.Parameters.AddWithValue("@Time", Now)
        cmd.Parameters.AddWithValue("@CloudID", CloudID)
        cmd.Parameters.AddWithValue("@DeviceCode", DeviceCode)
        cmd.ExecuteNonQuery()
    End Sub

    '' 登録可能デバイスコード数
    Public Function GetDeviceRegistNum() As Integer
        ' Counts the company's active codes (Fg=0), whether assigned to a PC or not. COUNT always
        ' yields one numeric row.
        Dim cmd As New SqlCommand("SELECT Count(Device.DeviceCode) From Device where Device.CloudID=@CloudID and Device.Fg=0;", Common.CloudCn)
        cmd.Parameters.AddWithValue("@CloudID", CloudID)
        Return CInt(cmd.ExecuteScalar())
    End Function

    '' 保存した自動ログイン：確認が通ればログイン画面を出さない
    Public Function StartUpLogin() As Boolean
        ' When auto login is off, this returns at once without opening the cloud connection.
        If Not Settings.Instance.AutoLogin Then Return False

        CompanyCode = Settings.Instance.CompanyCode
        DeviceCode = Settings.Instance.DeviceCode
        If Not DB.Initialize_CloudDB() Then Return False

        Try
            ' Exceptions thrown inside the check and update calls are caught here, so any database
            ' failure, like any failed check, makes StartUpLogin return False.
            If CheckLogin_CompanyCode() <> LoginErrTypes.Success Then Return False
            If CheckLogin_DeviceCode() <> LoginErrTypes.Success Then Return False
            UpdateLoginTime()
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

End Module
