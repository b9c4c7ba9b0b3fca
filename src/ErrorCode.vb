''' <summary>
''' 最後に起きたエラーの種類と、画面に出すエラーコード。
''' </summary>
Module ErrorCode

    ''' <summary>
    ''' Members are numbered from 0 in declaration order, and GetErrorCode prints that number.
    ''' Inserting or reordering members changes the codes users see.
    ''' </summary>
    Public Enum ErrorType
        None
        DB_LocalConnect
        DB_NetWorkConnect
        DB_CloudConnect
        Login_CompanyCode
        Login_DeviceCode
        Login_UseStop
        Trial_End
        DeviceCode_Already
        DeviceCode_OtherUse
        NetWork_Directory
        NetWork_ParentDBConnect
        WB_Connect
        WB_Login
        WB_NexcoID
        Certificate
        Certificate_NoData
        Certificate_Pass
        Certificate_UserID
        Report_Install
    End Enum

    Public LastError As ErrorType = ErrorType.None

    '' 例：Trial_End は "E007"
    Public Function GetErrorCode() As String
        ' Pads to three digits, so DB_CloudConnect, the fourth member, gives "E003".
        Return "E" & CInt(LastError).ToString("000")
    End Function

End Module
