' Declares private, report-only shapes used to carry monthly subtractive-hour figures. Three of
' the types pair a string Key with decimal totals, so each one holds one aggregated row per key.
' LatencyView instead holds one employee's per-record latency figures, identified by cluster,
' property and employee number.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports
    Partial Public Class MonthlySubtractiveHoursReport
        Inherits BayanTKSheetReportBase

#Region "Private Classes"
        ''' <summary>
        ''' Pairs a string key with the actual total of subtractive hours for that key.
        ''' </summary>
        Private Class ActualTotalSubtractiveHoursView
            Public Property Key As String
            Public Property ActualTotalSubtractiveHours As Decimal
        End Class

        ''' <summary>
        ''' Pairs a string key with a single total of subtractive hours for that key.
        ''' </summary>
        Private Class TotalSubtractiveHoursView
            Public Property Key As String
            Public Property TotalSubtractive As Decimal
        End Class

        ''' <summary>
        ''' Holds per-key totals, one for each kind of latency: late arrival, skip, early departure
        ''' and deducted hours.
        ''' </summary>
        Private Class MonthlyLatenciesView
            Public Property Key As String
            Public Property TotalLateArrivalHours As Decimal
            Public Property TotalSkipHours As Decimal
            Public Property TotalEarlyDeparture As Decimal
            Public Property TotalDeductedHours As Decimal
        End Class

        ''' <summary>
        ''' All four hour fields are nullable, so a missing figure stays Nothing and is not read as
        ''' zero hours.
        ''' </summary>
        Private Class LatencyView
            Public Property ClusterCode As String
            Public Property PropertyCode As String
            Public Property EmployeeNumber As String
            Public Property DeductedHours As Nullable(Of Decimal)
            Public Property EarlyDepartureHours As Nullable(Of Decimal)
            Public Property LateArrivalHours As Nullable(Of Decimal)
            Public Property SkipHours As Nullable(Of Decimal)
        End Class

#End Region

    End Class
End Namespace
