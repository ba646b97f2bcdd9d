' The workflow reports' request rows: the loan request
' report's rows, and the custom-report data sources of loan and warning requests. Each reads the request
' details kept as XML on the request (FillDetails) and adds the names of the codes they hold.
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions

Namespace Daltedex.Business.Reports

Partial Public Class LoanRequestReport
    ''' <summary>
    ''' One row per loan request of this report; the custom fields are those of the last request read.
    ''' </summary>
    Private Sub FillLoanRequestDetails()
        For Each Request In WFRequestEntitiesByType
            Dim Loan As New WFRequests.LoanRequest
            Loan.FillDetails(Request.RequestDetails)
            Dim Row = Reports.CustomReport.DataSource.WFRequest.Loan.NewRow(Request, Loan, LoanTypes.FirstOrDefault(Function(T) T.LoanTypeID = Loan.LoanTypeID))
            RequestCustomFields = Loan.CustomFields
            Requests.Add(Row)
        Next
    End Sub
End Class

End Namespace

Namespace Daltedex.Business.Reports.CustomReport.DataSource.WFRequest
''' <summary>
''' Loan requests for custom reports, one row per request in WFRequestEntities.
''' </summary>
Public Class Loan : Inherits Base.WFRequest

    Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub

    Public Overrides Function GetDataSource() As Object
        Dim LoanTypes = ST.GetLoanTypes(ClusterCode, PropertyCode).ToList()
        Dim ReturnValue As New List(Of Reports.Views.BuiltIn.Workflow.LoanRequest)
        For Each Request In WFRequestEntities
            Dim LoanDetails As New WFRequests.LoanRequest
            LoanDetails.FillDetails(Request.RequestDetails)
            ReturnValue.Add(NewRow(Request, LoanDetails, LoanTypes.FirstOrDefault(Function(T) T.LoanTypeID = LoanDetails.LoanTypeID)))
        Next
        Return ReturnValue
    End Function

    ''' <summary>
    ''' A request's row: the recovery period is the number of monthly payments that cover the amount
    ''' (rounded up), and ToDate the month of the last payment.
    ''' </summary>
    Friend Shared Function NewRow(Request As Entities.WFRequest, LoanDetails As WFRequests.LoanRequest, LoanType As Entities.LoanType) As Reports.Views.BuiltIn.Workflow.LoanRequest
        Dim Row As New Reports.Views.BuiltIn.Workflow.LoanRequest With {
            .ClusterCode = Request.ClusterCode, .PropertyCode = Request.PropertyCode,
            .RequestID = CInt(Request.RequestID), .EmployeeNumber = Request.EmployeeNumber,
            .InstallmentStartDate = LoanDetails.InstallmentStartDate, .Description = LoanDetails.Description,
            .LoanTypeID = LoanDetails.LoanTypeID, .LoanAmount = LoanDetails.LoanAmount, .MonthlyPayment = LoanDetails.MonthlyPayment}
        If LoanType IsNot Nothing Then
            Row.LoanTypeName = LoanType.LoanTypeName
            Row.LoanTypeNameAlternate = LoanType.LoanTypeNameAlternate
        End If
        If LoanDetails.MonthlyPayment > 0 Then
            Row.RecoveryPeriod = CInt(Math.Ceiling(LoanDetails.LoanAmount / LoanDetails.MonthlyPayment))
            If LoanDetails.InstallmentStartDate.HasValue Then Row.ToDate = LoanDetails.InstallmentStartDate.Value.AddMonths(Row.RecoveryPeriod - 1)
        End If
        Return Row
    End Function

End Class

''' <summary>
''' Warning requests for custom reports, one row per request in WFRequestEntities, with the type and
''' reason names and the description of the warning the request recorded.
''' </summary>
Public Class WarningRequest : Inherits Base.WFRequest

    Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub

    Public Overrides Function GetDataSource() As Object
        Dim ReturnValue As New List(Of Reports.Views.BuiltIn.Workflow.WarningRequest)
        For Each Request In WFRequestEntities
            Dim Details As New WFRequests.WarningRequest
            Details.FillDetails(Request.RequestDetails)
            Dim Row As New Reports.Views.BuiltIn.Workflow.WarningRequest With {
                .ClusterCode = Request.ClusterCode, .PropertyCode = Request.PropertyCode,
                .RequestID = CInt(Request.RequestID), .EmployeeNumber = Request.EmployeeNumber,
                .Description = Details.Description, .WarningDate = Details.WarningDate,
                .WarningTypeCode = Details.WarningTypeCode, .WarningReasonCode = Details.WarningReasonCode}
            Dim WarningType = If(String.IsNullOrWhiteSpace(Details.WarningTypeCode), Nothing, ST.GetWarningType(Request.ClusterCode, Request.PropertyCode, Details.WarningTypeCode))
            If WarningType IsNot Nothing Then
                Row.WarningTypeName = WarningType.WarningTypeName
                Row.WarningTypeNameAlternate = WarningType.WarningTypeNameAlternate
            End If
            Dim WarningReason = If(String.IsNullOrWhiteSpace(Details.WarningReasonCode), Nothing, ST.GetWarningReason(Request.ClusterCode, Request.PropertyCode, Details.WarningReasonCode))
            If WarningReason IsNot Nothing Then
                Row.WarningReasonName = WarningReason.WarningReasonName
                Row.WarningReasonNameAlternate = WarningReason.WarningReasonNameAlternate
            End If
            Dim Recorded = DataContext.Set(Of Entities.EmployeeWarning)().FirstOrDefault(Function(W) W.ClusterCode = Request.ClusterCode AndAlso W.PropertyCode = Request.PropertyCode AndAlso W.WFRequestID = Request.RequestID)
            If Recorded IsNot Nothing Then Row.WarningDescription = Recorded.WarningDescription
            ReturnValue.Add(Row)
        Next
        Return ReturnValue
    End Function

End Class
End Namespace
