' Holds per-property HR settings: six Boolean switches that all start False, an InterfaceCode that
' links to an ExternalInterface (which lists its HRSetups), and optional default warning and
' recognition report IDs that pair with CustomReport navigation properties.
Namespace Daltedex.Entities
Partial Public Class HRSetup

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property ServiceYearsByCorporateStartDate As Boolean = False
    Public Property CheckAgainstJobBudgets As Boolean = False
    Public Property AllowTerminationOnClosedMonth As Boolean = False
    Public Property AllowClearingMovementsUponEmployeeRehire As Boolean = False
    Public Property AllowChangingSuggestedEmployeeNumber As Boolean = False
    Public Property AllowLockerSharing As Boolean = False
    ''' <summary>
    ''' Pairs with the ExternalInterface navigation property.
    ''' </summary>
    Public Property InterfaceCode As String
    ''' <summary>
    ''' Both report IDs are Nullable, so Nothing means no default report is set.
    ''' </summary>
    Public Property DefaultWarningReportID As System.Nullable(Of Integer)
    Public Property DefaultRecognitionReportID As System.Nullable(Of Integer)

    Public Overridable Property ExternalInterface As ExternalInterface
    Public Overridable Property [Property] As [Property]
    Public Overridable Property DefaultRecognitionReport As CustomReport
    Public Overridable Property DefaultWarningReport As CustomReport

End Class
End Namespace
