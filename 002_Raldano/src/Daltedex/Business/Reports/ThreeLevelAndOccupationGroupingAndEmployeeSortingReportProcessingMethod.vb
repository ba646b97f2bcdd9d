' Daltedex copy of the Bayan report file Bayan/Business/Reports/ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod.vb (the sibling line's report), in the Daltedex types.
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
''' Three organisation levels followed by occupation as a fourth grouping band, with employee rows.
''' </summary>
Public Class ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod
    Inherits BaseReportProcessingDataBandMethod

    'Fields Initialization
    Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)))
        MyBase.New(ControlDependOnReportTypeParameter)
        GroupBandList.Add(New Level1GroupBand)
        GroupBandList.Add(New Level2GroupBand)
        GroupBandList.Add(New Level3GroupBand)
        ' Occupation is added after Level3, so it is last in GroupBandList.
        GroupBandList.Add(New OccupationGroupBand)

        DataCellList.Add(New EmployeeDataCell())

    End Sub

    ''' <summary>The Daltedex reports build it without report-type dependent controls.</summary>
    Public Sub New()
        Me.New(Nothing)
    End Sub

End Class
End Namespace
