' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/StatusChange/MovementTypeChange.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports.Views.Custom.Workflow.StatusChange


    ''' <summary>
    ''' One report row per requested movement type change, identified by cluster, property, request
    ''' and employee.
    ''' </summary>
    Public Class MovementTypeChange
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestID As Integer
        Public Property EmployeeNumber As String
        Public Property MovmentTypeCode As String
        Public Property MovmentTypeName As String
        Public Property MovementTypeNameAlternate As String
    End Class
End Namespace
