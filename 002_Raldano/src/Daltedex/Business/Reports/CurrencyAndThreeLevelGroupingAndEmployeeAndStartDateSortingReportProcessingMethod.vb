' Daltedex copy of the Bayan report file Bayan/Business/Reports/CurrencyAndThreeLevelGroupingAndEmployeeAndStartDateSortingReportProcessingMethod.vb (the sibling line's report), in the Daltedex types.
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
''' Sets up the shared data-band processing with one currency band, three level group bands in order
''' and two data cells. The work itself is done by BaseReportProcessingDataBandMethod.
''' </summary>
Public Class CurrencyAndThreeLevelGroupingAndEmployeeAndStartDateSortingReportProcessingMethod
   
    Inherits BaseReportProcessingDataBandMethod

    'Fields Initialization
    Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)))
        MyBase.New(ControlDependOnReportTypeParameter)
        ' UseMultiCurrencyFlag is read only after MyBase.New has run. The currency band goes into
        ' UsedGroupBandList, which is a different list from GroupBandList, where the level bands
        ' go.
        UsedGroupBandList.Add(New CurrencyGroupBand(UseMultiCurrencyFlag))
        GroupBandList.Add(New Level1GroupBand)
        GroupBandList.Add(New Level2GroupBand)
        GroupBandList.Add(New Level3GroupBand)
        ' Cells are added in this order: employee first, then start date.
        DataCellList.Add(New EmployeeDataCell())
        DataCellList.Add(New StartDateDataCell())

    End Sub

    ''' <summary>The Daltedex reports build it without report-type dependent controls.</summary>
    Public Sub New()
        ' Passes Nothing, so the base constructor receives no dictionary.
        Me.New(Nothing)
    End Sub
    
End Class
End Namespace
