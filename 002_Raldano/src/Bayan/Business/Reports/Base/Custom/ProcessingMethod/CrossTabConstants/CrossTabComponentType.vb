' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Custom/ProcessingMethod/CrossTabConstants/CrossTabComponentType.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Custom.ProcessingMethod.CrossTabConstants
    ''' <summary>
    ''' Values start at 1, so the default 0 of an unassigned field is no defined member.
    ''' </summary>
    Public Enum CrossTabComponentType
        CrossTabRow = 1
        CrossTabTitleRow = 2
        CrossTabRowTotal = 3
    End Enum
End Namespace
