''' <summary>
''' The explicit values 0 and 1 must not change if they are stored or passed on as numbers.
''' </summary>
Public Enum TotalFormViewTypes
    All = 0     'すべて
    Toll = 1    '通行料金
End Enum
