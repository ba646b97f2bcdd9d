' Daltedex copy of the Bayan report file Bayan/Business/Reports/CurrencyAndThreeLevelGroupingAndEmployeeSortingReportProcessingMethod.vb (the sibling line's report), in the Daltedex types.
Imports System.Drawing.Printing
Imports Raldano.Daltedex.Reports.Reports
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports EntityFramework.Extensions
Imports Raldano.Daltedex.Entities
Imports Stimulsoft.Report.Components.ShapeTypes
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Resources
Imports System.Globalization.CultureInfo
Imports Raldano.Daltedex.Business.Reports.ReportProcessingMethod
Namespace Daltedex.Business.Reports
''' <summary>
''' Same setup as the start-date variant, but with the employee data cell only.
''' </summary>
Public Class CurrencyAndThreeLevelGroupingAndEmployeeSortingReportProcessingMethod
   
    Inherits BaseReportProcessingDataBandMethod

    'Fields Initialization
    Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)))
        ' Callers must pass a dictionary through this constructor, since the class has no other
        ' one.
        MyBase.New(ControlDependOnReportTypeParameter)
        ' The currency band uses UseMultiCurrencyFlag as it stands after the base constructor
        ' runs.
        UsedGroupBandList.Add(New CurrencyGroupBand(UseMultiCurrencyFlag))
        ' Level bands are added in order 1, 2, 3, and that order sets their position in
        ' GroupBandList.
        GroupBandList.Add(New Level1GroupBand)
        GroupBandList.Add(New Level2GroupBand)
        GroupBandList.Add(New Level3GroupBand)
        DataCellList.Add(New EmployeeDataCell())
    End Sub
    
    End Class
End Namespace
