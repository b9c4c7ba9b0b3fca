''' <summary>
''' Holds one usage-statement record: departure and landing dates, times and places as text, plus
''' parsed DateTime values for both, vehicle and card data, Decimal charge and application-fee
''' amounts, remarks, certificate number, required time and indication time and distance as strings.
''' </summary>
Public Structure MeisaiStruct
    Public DepartDate As String
    Public DepartTime As String
    Public Departure As String
    Public LandingDate As String
    Public LandingTime As String
    Public Landing As String
    Public VehicleType As String
    Public VehicleNo As String
    Public CardNo As String
    Public CardNo_Search As String
    Public ChargeOriginal As Decimal
    Public ChargeDiscount As Decimal
    Public ChargeToll As Decimal
    Public Remarks As String
    Public CertificateNo As String
    Public ApplicationFee1 As Decimal
    Public ApplicationFee2 As Decimal
    Public ApplicationFee3 As Decimal     '2016.07.21 add  合計金額組入れ
    Public DepartDateTime As DateTime
    Public LandingDateTime As DateTime
    Public RequiredTime As String
    Public NexcoID As String
    Public IndicationTime As String         '2016.06.01 add 入口時間
    Public IndicationDistance As String     '2016.06.01 add 走行キロ
End Structure
