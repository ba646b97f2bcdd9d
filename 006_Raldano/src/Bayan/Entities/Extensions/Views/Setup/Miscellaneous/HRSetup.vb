' Holds HR option flags and report defaults for one cluster and property code pair, with no logic
' or validation.
Imports Raldano.Bayan.Entities
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.Views.Setup.Miscellaneous
Public Class HRSetup
    Property Clustercode As String
    Property PropertyCode As String
    Property ServiceYearsByCorporateStartDate As Boolean
    Property CheckAgainstJobBudgets As Boolean
    Property AllowTerminationOnClosedMonth As Boolean
    Property AllowClearingMovementsUponEmployeeRehire As Boolean
    Property AllowChangingSuggestedEmployeeNumber As Boolean
    Property AllowLockerSharing As Boolean
    Property InterfaceCode As String

    ''' <summary>
    ''' Nullable, so these report IDs stay Nothing until assigned, whereas the Boolean flags start
    ''' as False.
    ''' </summary>
    Property DefaultWarningReportID As Integer?
    Property DefaultRecognitionReportID As Integer?
    Property DefaultWarningFormat As String
    Property DefaultRecognitionFormat As String
End Class
End Namespace
