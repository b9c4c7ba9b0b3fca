''' <summary>
''' None is 0 and Payment is 1, following declaration order.
''' </summary>
Public Enum PaymentTypes
    None '無
    Payment '有
End Enum
