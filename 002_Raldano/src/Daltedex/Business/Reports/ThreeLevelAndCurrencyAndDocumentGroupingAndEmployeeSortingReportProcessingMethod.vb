' Daltedex copy of the Bayan report file Bayan/Business/Reports/ThreeLevelAndCurrencyAndDocumentGroupingAndEmployeeSortingReportProcessingMethod.vb (the sibling line's report), in the Daltedex types.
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
Namespace Daltedex.Business.Reports
''' <summary>
''' Builds on BaseReportProcessingDataBandMethod; its constructor adds a currency band, three level
''' bands, a document band and an employee data cell.
''' </summary>
Public Class ThreeLevelAndCurrencyAndDocumentGroupingAndEmployeeSortingReportProcessingMethod
   Inherits BaseReportProcessingDataBandMethod

    'Fields Initialization
    Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)))
        MyBase.New(ControlDependOnReportTypeParameter)
        ' The currency band goes into UsedGroupBandList rather than GroupBandList. It takes
        ' UseMultiCurrencyFlag as it stands once MyBase.New has run.
        UsedGroupBandList.Add(New CurrencyGroupBand(UseMultiCurrencyFlag))
        ' Level 1, 2 and 3, then the document band, are added in that order after the currency
        ' band. The employee cell is the only data cell this constructor adds.
        GroupBandList.Add(New Level1GroupBand)
        GroupBandList.Add(New Level2GroupBand)
        GroupBandList.Add(New Level3GroupBand)
        GroupBandList.Add(New DocumentGroupBand)
        DataCellList.Add(New EmployeeDataCell())
    End Sub

End Class
End Namespace
