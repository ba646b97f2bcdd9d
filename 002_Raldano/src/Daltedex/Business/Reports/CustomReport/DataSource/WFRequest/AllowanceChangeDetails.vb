' Flattens allowance changes in workflow requests into report rows, with one row per allowance
' detail line rather than one per request. The constructor only hands the data context, shared
' variables, lexicon and request ID list to the base class, which supplies WFRequestEntities.
' GetDataSource parses each request's stored details, copies the request header fields onto every
' row, and fills allowance names through a lookup.
Imports Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Entities.Array
Namespace Daltedex.Business.Reports.CustomReport.DataSource.WFRequest
Public Class AllowanceChangeDetails
    Inherits Base.WFRequest
    Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByVal RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub
    ''' <summary>
    ''' Returns a List of allowance change views typed as Object. A request with no allowance detail
    ''' lines adds no rows, and an empty request set yields an empty list.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object

        Dim StatusChangeList As New List(Of Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange.AllowanceChangeDetails)
        For Each WFRequest As Raldano.Daltedex.Entities.WFRequest In WFRequestEntities

            ' A fresh detail object is created for each request, so lines parsed from one request
            ' are never carried into the next.
            Dim RequestDetail As New Raldano.Daltedex.Entities.Extensions.WFRequests.StatesChangeRequest

            RequestDetail.FillDetails(WFRequest.RequestDetails)
            For Each AllownceDetail In RequestDetail.AllowanceDetails

                Dim AllwoanceChange As New Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange.AllowanceChangeDetails

                AllwoanceChange.ClusterCode = WFRequest.ClusterCode
                AllwoanceChange.PropertyCode = WFRequest.PropertyCode
                AllwoanceChange.EmployeeNumber = WFRequest.EmployeeNumber

                AllwoanceChange.RequestID = WFRequest.RequestID

                AllwoanceChange.AllowanceCode = AllownceDetail.AllowanceCode
                AllwoanceChange.AllowanceAmountOld = AllownceDetail.CurrentAmount
                AllwoanceChange.AllwoanceAmountNew = AllownceDetail.NewAmount
                ' Old, new and change amounts are copied as stored; nothing here recomputes the
                ' change from the old and new amounts.
                AllwoanceChange.AllowanceIncreaseAmount = AllownceDetail.ChangeAmount

                ' A row without an allowance code keeps blank names, and so does a row whose code
                ' is not found, but both rows are still added.
                If Not AllwoanceChange.AllowanceCode Is Nothing Then

                    ' The lookup is keyed by the base class ClusterCode and PropertyCode, not by
                    ' the request's own codes copied above.
                    Dim Allowance = ST.GetAllowance(ClusterCode, PropertyCode, AllwoanceChange.AllowanceCode)
                    If Not Allowance Is Nothing Then
                        AllwoanceChange.AllowanceName = Allowance.AllowanceName
                        AllwoanceChange.AllowanceNameAlternate = Allowance.AllowanceNameAlternate
                    End If

                End If

                StatusChangeList.Add(AllwoanceChange)
            Next

        Next

        Return StatusChangeList

    End Function
End Class
End Namespace
