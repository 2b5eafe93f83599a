' Stand-in for the DevExpress data enumerations (DevExpress.Data) used by grid columns and views.
Namespace DevExpress.Data

    Public Enum CacheRowValuesMode
        CacheAll
        Disabled
    End Enum

    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    Public Enum SummaryItemType
        Sum
        Min
        Max
        Count
        Average
        Custom
        None
    End Enum

    Public Enum UnboundColumnType
        Bound
        [Integer]
        [Decimal]
        DateTime
        [String]
        [Boolean]
        [Object]
    End Enum

End Namespace
