''' <summary>
''' Each of these three one-member enums offers the last level of the admin unit as its only option,
''' for sorting, grouping and sorting within groups.
''' </summary>
Public Enum ReportSortingOption
    AdminUnitLastLevel = 1
End Enum

Public Enum GroupByOptions
    AdminUnitLastLevel = 1
End Enum
Public Enum GroupBySortingOptions
    AdminUnitLastLevel = 1
End Enum
