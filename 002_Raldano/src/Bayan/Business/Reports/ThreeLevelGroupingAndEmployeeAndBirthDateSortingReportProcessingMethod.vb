' Sets up a report grouped by three organisational levels, with rows ordered by employee and then
' by birth date. There is no currency band.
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
Public Class ThreeLevelGroupingAndEmployeeAndBirthDateSortingReportProcessingMethod
    Inherits BaseReportProcessingDataBandMethod

    'Fields Initialization
    Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)))
        MyBase.New(ControlDependOnReportTypeParameter)
        GroupBandList.Add(New Level1GroupBand)
        GroupBandList.Add(New Level2GroupBand)
        GroupBandList.Add(New Level3GroupBand)
        ' Data cells are added in sort order: employee first, then birth date within the same
        ' employee.
        DataCellList.Add(New EmployeeDataCell())
        DataCellList.Add(New BirthDateDataCell)

    End Sub

End Class
End Namespace
