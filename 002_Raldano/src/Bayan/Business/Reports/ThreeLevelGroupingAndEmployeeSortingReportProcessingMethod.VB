Namespace Bayan.Business.Reports
Public Class ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod
    Inherits BaseReportProcessingDataBandMethod

    'Fields Initialization
    Public Sub New(Optional ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)) = Nothing)
        MyBase.New(ControlDependOnReportTypeParameter)
        GroupBandList.Add(New Level1GroupBand)
        GroupBandList.Add(New Level2GroupBand)
        GroupBandList.Add(New Level3GroupBand)
        DataCellList.Add(New EmployeeDataCell())

    End Sub
End Class
End Namespace
