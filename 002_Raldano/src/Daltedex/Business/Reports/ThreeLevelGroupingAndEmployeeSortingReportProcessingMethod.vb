' Daltedex copy of the Bayan report file Bayan/Business/Reports/ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod.VB (the sibling line's report), in the Daltedex types.
Namespace Daltedex.Business.Reports
Public Class ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod
    Inherits BaseReportProcessingDataBandMethod

    'Fields Initialization
    Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)))
        MyBase.New(ControlDependOnReportTypeParameter)
        GroupBandList.Add(New Level1GroupBand)
        GroupBandList.Add(New Level2GroupBand)
        GroupBandList.Add(New Level3GroupBand)
        DataCellList.Add(New EmployeeDataCell())

    End Sub

    ''' <summary>The Daltedex reports build it without report-type dependent controls.</summary>
    Public Sub New()
        Me.New(Nothing)
    End Sub
End Class
End Namespace
