Imports System.Reflection
Imports ETCReborn
Imports Mono.Data.Sqlite

''' <summary>Usage rows put into the local database through WebForm's own insert code.</summary>
Public Module TestData

    ''' <summary>
    ''' Stores one usage row as the read does (WebForm.RegistMeisai), landing on the given day,
    ''' with the original charge 1.25 times the toll.
    ''' </summary>
    Public Sub AddRow(landing As Date, vehicleNo As String, toll As Decimal, Optional cardNo As String = "****1111", Optional userID As String = "user1")
        Static serial As Integer = 0
        serial += 1
        Dim ms As New MeisaiStruct With {
            .DepartDate = landing.ToString("yy/MM/dd"), .DepartTime = "07:50", .Departure = "東京",
            .LandingDate = landing.ToString("yy/MM/dd"), .LandingTime = "09:15", .Landing = "横浜町田",
            .VehicleType = "1", .VehicleNo = vehicleNo, .CardNo = cardNo, .CardNo_Search = cardNo.Trim("*"c),
            .ChargeOriginal = toll * 1.25D, .ChargeDiscount = toll * 0.25D, .ChargeToll = toll,
            .CertificateNo = "C" & serial.ToString("00000") & Now.Ticks, .Remarks = "",
            .DepartDateTime = landing.Date.AddHours(7).AddMinutes(50), .LandingDateTime = landing.Date.AddHours(9).AddMinutes(15),
            .RequiredTime = "01:25", .IndicationTime = "-", .IndicationDistance = "-"}
        Using wf As New WebForm With {.UserID = userID, .StartDate = landing.Date, .EndDate = landing.Date}
            Dim ret = GetType(WebForm).GetMethod("RegistMeisai", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(wf, New Object() {ms})
            Assert.Equal(WebForm.ReadResultTypes.None, ret)
        End Using
    End Sub

    ''' <summary>Rows read straight from the local database file (SQLite here).</summary>
    Public Function Query(sql As String, Optional file As String = Nothing) As DataTable
        Dim dt As New DataTable
        Using cn As New SqliteConnection("Data Source=" & If(file, Common.LocalDBFile).Replace("\", "/"))
            Call New SqliteDataAdapter(sql, cn).Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>Runs a statement on the local database file.</summary>
    Public Sub Execute(sql As String)
        Using cn As New SqliteConnection("Data Source=" & Common.LocalDBFile.Replace("\", "/")), cmd As New SqliteCommand(sql, cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>One value from the local database.</summary>
    Public Function Scalar(sql As String, Optional file As String = Nothing) As Object
        Return Query(sql, file).Rows(0)(0)
    End Function

End Module
