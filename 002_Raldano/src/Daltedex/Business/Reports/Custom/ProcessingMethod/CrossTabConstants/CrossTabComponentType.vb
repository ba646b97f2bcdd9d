' Numbers the three kinds of cross-tab row component, starting at 1.
Namespace Daltedex.Business.Reports.Custom.ProcessingMethod.CrossTabConstants
    Public Enum CrossTabComponentType
        CrossTabRow = 1
        CrossTabTitleRow = 2
        CrossTabRowTotal = 3
    End Enum
End Namespace
