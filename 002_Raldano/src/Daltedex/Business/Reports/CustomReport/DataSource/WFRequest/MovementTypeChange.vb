' Produces one report row per movement type entry found in each workflow request's parsed details,
' stamped with the request's cluster, property, employee and request ID. The stored code and name
' are copied unchanged. When a code is present, the alternate movement type name is read from a
' lookup keyed by the base class ClusterCode and the code converted to Integer. Construction only
' forwards its arguments to the base class, which supplies WFRequestEntities and the lookup member
' used here.
Imports Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Entities.Array
Namespace Daltedex.Business.Reports.CustomReport.DataSource.WFRequest
Public Class MovementTypeChange
    Inherits Base.WFRequest
    Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByVal RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub
    ''' <summary>
    ''' Returns the rows as Object. An empty request set, or requests without movement types, yield
    ''' an empty list.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object

        Dim StatusChangeList As New List(Of Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange.MovementTypeChange)
        For Each WFRequest As Raldano.Daltedex.Entities.WFRequest In WFRequestEntities

            Dim RequestDetail As New Raldano.Daltedex.Entities.Extensions.WFRequests.StatesChangeRequest

            RequestDetail.FillDetails(WFRequest.RequestDetails)
            For Each MovmentTypeDetail In RequestDetail.MovmentTypes

                Dim MovmentTypeChange As New Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange.MovementTypeChange
                MovmentTypeChange.ClusterCode = WFRequest.ClusterCode
                MovmentTypeChange.PropertyCode = WFRequest.PropertyCode
                MovmentTypeChange.EmployeeNumber = WFRequest.EmployeeNumber

                MovmentTypeChange.RequestID = WFRequest.RequestID
                MovmentTypeChange.MovmentTypeCode = MovmentTypeDetail.MovmentTypeCode
                ' The primary name comes from the request details, while only the alternate name
                ' is taken from the lookup below.
                MovmentTypeChange.MovmentTypeName = MovmentTypeDetail.MovmentTypeName

                ' CInt converts the code for the lookup; a value such as "12" becomes 12, while a
                ' value that cannot convert to Integer throws.
                If Not MovmentTypeDetail.MovmentTypeCode Is Nothing Then
                    Dim MovementType = ST.GetMovementType(ClusterCode, CInt(MovmentTypeDetail.MovmentTypeCode))
                    MovmentTypeChange.MovementTypeNameAlternate = MovementType.MovementTypeNameAlternate
                End If

                StatusChangeList.Add(MovmentTypeChange)
            Next

        Next

        Return StatusChangeList

    End Function
End Class
End Namespace
