''' <summary>
''' データ共有設定のタイプ
''' </summary>
Public Enum NetworkTypes
    ''' <summary>単独運用</summary>
    Standalone
    ''' <summary>親機</summary>
    Parent
    ''' <summary>子機</summary>
    Child
End Enum
