''' <summary>
''' The explicit values 0 and 1 must not change if they are stored or passed on as numbers.
''' </summary>
Public Enum IndicationViewTypes
    View_Enable = 0     '表示
    View_Disable = 1    '非表示
End Enum
