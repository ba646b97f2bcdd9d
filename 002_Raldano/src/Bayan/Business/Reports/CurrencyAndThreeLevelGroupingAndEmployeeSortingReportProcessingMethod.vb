' Sets up a report grouped by currency and three organisational levels, with rows ordered by
' employee. Everything else is inherited from the base class.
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
Public Class CurrencyAndThreeLevelGroupingAndEmployeeSortingReportProcessingMethod
   
    Inherits BaseReportProcessingDataBandMethod

    'Fields Initialization
    Public Sub New(Optional ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)) = Nothing)
        ' The parameter is optional, so a caller may construct this without a dictionary, and
        ' Nothing is then passed to the base constructor. Bands are registered in the same order
        ' as the start-date variant, but only the employee data cell is added.
        MyBase.New(ControlDependOnReportTypeParameter)
        UsedGroupBandList.Add(New CurrencyGroupBand(UseMultiCurrencyFlag))
        GroupBandList.Add(New Level1GroupBand)
        GroupBandList.Add(New Level2GroupBand)
        GroupBandList.Add(New Level3GroupBand)
        DataCellList.Add(New EmployeeDataCell())
    End Sub
    
    End Class
End Namespace
