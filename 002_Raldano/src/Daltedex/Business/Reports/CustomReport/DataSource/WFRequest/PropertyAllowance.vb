' Lists the property allowances for the new assignment recorded in a workflow request. Each
' request's stored details are parsed. Only when a new admin unit, occupation code and grade code
' are all present is the allowance view fetched for the employee under those values. Each returned
' allowance becomes a row with the request identifiers, allowance code, looked-up names and
' amount. Requests missing any of the three new values contribute no rows.
Imports Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Entities.Array
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation
Namespace Daltedex.Business.Reports.CustomReport.DataSource.WFRequest
Public Class PropertyAllowance
    Inherits Base.WFRequest



    Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByVal RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub

    ''' <summary>
    ''' Returns the list typed as Object. Its rows come from the recurring allowance view rather
    ''' than from detail lines inside the request, as in the other status change sources.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object

        Dim StatusChangeList As New List(Of Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange.PropertyAllowance)
        For Each WFRequest As Raldano.Daltedex.Entities.WFRequest In WFRequestEntities

            Dim RequestDetail As New Raldano.Daltedex.Entities.Extensions.WFRequests.StatesChangeRequest

            RequestDetail.FillDetails(WFRequest.RequestDetails)


            ' And in VB does not short-circuit, so all three tests are always evaluated. For
            ' example, a request with a new grade but a blank occupation code is skipped entirely.
            If RequestDetail.AdminUnitUnitIDNew <> Nothing And Not String.IsNullOrWhiteSpace(RequestDetail.OccupatationCodeNew) And Not String.IsNullOrWhiteSpace(RequestDetail.GradeCodeNew) Then
                ' The view is queried with the base class ClusterCode and PropertyCode, the
                ' request's employee number, and the three new values from the details.
                Dim PropertyAllowances As List(Of EmployeeRecurringAllowance) = PR.GetEmployeePropertyAllowancesView(ClusterCode, PropertyCode, WFRequest.EmployeeNumber, RequestDetail.AdminUnitUnitIDNew, RequestDetail.OccupatationCodeNew, RequestDetail.GradeCodeNew)

                For Each PropAllowance In PropertyAllowances

                    Dim PropertyAllowance As New Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange.PropertyAllowance
                    PropertyAllowance.ClusterCode = WFRequest.ClusterCode
                    PropertyAllowance.PropertyCode = WFRequest.PropertyCode
                    PropertyAllowance.RequestID = WFRequest.RequestID
                    PropertyAllowance.EmployeeNumber = WFRequest.EmployeeNumber

                    PropertyAllowance.AllowanceCode = PropAllowance.AllowanceCode
                    ' A missing code or an unmatched lookup leaves the names blank; the row is
                    ' still added with its amount.
                    If Not PropAllowance.AllowanceCode Is Nothing Then

                        Dim Allowance = ST.GetAllowance(ClusterCode, PropertyCode, PropAllowance.AllowanceCode)
                        If Not Allowance Is Nothing Then
                            PropertyAllowance.AllowanceName = Allowance.AllowanceName
                            PropertyAllowance.AllowanceNameAlternate = Allowance.AllowanceNameAlternate
                        End If
                    End If
                    PropertyAllowance.AllowanceAmount = PropAllowance.AllowanceAmount
                    StatusChangeList.Add(PropertyAllowance)
                Next
            End If

        Next

        Return StatusChangeList

    End Function
End Class
End Namespace
