' Daltedex copy of the Bayan report file Bayan/Business/Reports/ThreeLevelGroupingAndEmployeeAndTerminationDateSortingReportProcessingMethod.vb (the sibling line's report), in the Daltedex types.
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
''' Groups by admin unit levels 1, 2 and 3, added in that order. Each data row gets an employee cell
''' followed by a termination date cell.
''' </summary>
Public Class ThreeLevelGroupingAndEmployeeAndTerminationDateSortingReportProcessingMethod
    Inherits BaseReportProcessingDataBandMethod

    'Fields Initialization
    Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)))
        MyBase.New(ControlDependOnReportTypeParameter)
        GroupBandList.Add(New Level1GroupBand)
        GroupBandList.Add(New Level2GroupBand)
        GroupBandList.Add(New Level3GroupBand)
        DataCellList.Add(New EmployeeDataCell())
        ' Added after the employee cell, so it comes second in DataCellList.
        DataCellList.Add(New TerminationDateDataCell)

    End Sub

End Class
End Namespace
