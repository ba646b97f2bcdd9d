' Describes one rule under a request type as a plain view: scope codes, the request type and rule
' number, an employee type and a vacation type each with names, and four item collections.
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Workflow
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.General

Namespace Bayan.Entities.Extensions.Views.Setup.Workflow
    Public Class RequestTypeRule
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestTypeID As Integer
        Public Property RequestTypeName As String
        Public Property RequestTypeNameAlternate As String
        Public Property RuleNumber As Integer
        Public Property EmployeeTypeCode As String
        ''' <summary>
        ''' The casing differs from EmployeeTypeCode and EmployeeTypeNameAlternate; anything
        ''' matching members by exact name text must use it as written.
        ''' </summary>
        Public Property EmployeetypeName As String
        Public Property EmployeeTypeNameAlternate As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String

        ''' <summary>
        ''' None of the four collections is created here, so each stays Nothing until a caller
        ''' assigns it.
        ''' </summary>
        Public Property Occupation_Collection As Item_Collection
        Public Property Grade_Collection As Item_Collection
        Public Property Role_Collection As Item_Collection
        Public Property Unit_Collection As Item_Collection

    End Class
End Namespace
