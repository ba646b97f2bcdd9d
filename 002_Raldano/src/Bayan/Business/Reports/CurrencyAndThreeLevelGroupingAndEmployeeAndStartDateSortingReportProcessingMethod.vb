' Sets up a report grouped by currency and then by three organisational levels, with rows ordered
' by employee and then by start date. All of the behaviour comes from the base class; the
' constructor only registers bands and cells.
Imports System.Drawing.Printing
Imports Raldano.Bayan.Reports.Reports
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports EntityFramework.Extensions
Imports Raldano.Bayan.Entities
Imports Stimulsoft.Report.Components.ShapeTypes
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Resources
Imports System.Globalization.CultureInfo
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod
Namespace Bayan.Business.Reports
Public Class CurrencyAndThreeLevelGroupingAndEmployeeAndStartDateSortingReportProcessingMethod
   
    Inherits BaseReportProcessingDataBandMethod

    'Fields Initialization
    Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)))
        MyBase.New(ControlDependOnReportTypeParameter)
        ' The currency band goes into UsedGroupBandList with the multi-currency flag. The three
        ' level bands are added to GroupBandList in nesting order, then the employee and
        ' start-date data cells in sort order.
        UsedGroupBandList.Add(New CurrencyGroupBand(UseMultiCurrencyFlag))
        GroupBandList.Add(New Level1GroupBand)
        GroupBandList.Add(New Level2GroupBand)
        GroupBandList.Add(New Level3GroupBand)
        DataCellList.Add(New EmployeeDataCell())
        DataCellList.Add(New StartDateDataCell())

    End Sub
    
End Class
End Namespace
