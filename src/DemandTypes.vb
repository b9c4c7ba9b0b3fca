''' <summary>
''' 回収区分
''' </summary>
Public Enum DemandTypes
    ''' <summary>
    ''' The values run from 0 to 3 in declaration order, so reordering them changes their numbers.
    ''' </summary>
    None
    Demand
    Company
    Other
End Enum
