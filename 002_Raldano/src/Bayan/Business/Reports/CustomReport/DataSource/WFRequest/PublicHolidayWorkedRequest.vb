' Turns public-holiday-worked workflow requests into report rows, one for each employee listed
' inside a request rather than one for each request. The details of each request are parsed into a
' WFRequests.PublicHolidaysRequest. Its Description and date range are shared by all of that
' request's rows. Cluster, property and employee number come from each listed employee.
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports.CustomReport.DataSource.WFRequest
Public Class PublicHolidayWorkedRequest : Inherits Base.WFRequest

    Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub

    Public Overrides Function GetDataSource() As Object

        Dim ReturnValue As New List(Of Reports.Views.Custom.Workflow.PublicHolidayWorkedRequest)

        For Each WFRequestItem In WFRequestEntities

            Dim PublicHolidaysRequest As New WFRequests.PublicHolidaysRequest

            PublicHolidaysRequest.FillDetails(WFRequestItem.RequestDetails)

            ' A request whose details list no employees adds no rows.
            For Each EmployeeItem In PublicHolidaysRequest.Employees

                Dim DataRow As New Reports.Views.Custom.Workflow.PublicHolidayWorkedRequest()

                DataRow.ClusterCode = EmployeeItem.EmployeeCluster
                DataRow.PropertyCode = EmployeeItem.EmployeeProperty
                DataRow.EmployeeNumber = EmployeeItem.EmployeeNumber

                ' Convert.ToInt32 throws OverflowException for a RequestID outside the Int32
                ' range.
                DataRow.RequestID = Convert.ToInt32(WFRequestItem.RequestID)

                DataRow.Description = PublicHolidaysRequest.Description

                DataRow.DateFrom = PublicHolidaysRequest.DateFrom
                DataRow.DateTo = PublicHolidaysRequest.DateTo

                ReturnValue.Add(DataRow)

            Next

        Next

        Return ReturnValue

    End Function

End Class
End Namespace
