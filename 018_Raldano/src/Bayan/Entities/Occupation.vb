' An occupation of one cluster and property, with names, interface and BOT code values, a
' description and an active flag. It is the hub that payroll rows, allowances and deductions,
' grades, unit occupations, training needs, workflow rules and signatures, indemnity rules, BO
' mappings, movement occupations, event notifications and report signatures all link through.
' Every collection starts as an empty HashSet, so a new occupation never has a Nothing collection.
Namespace Bayan.Entities
Partial Public Class Occupation
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property OccupationCode As String
    Public Property OccupationName As String
    Public Property OccupationNameAlternate As String
    Public Property InterfaceCode As String
    Public Property Description As String
    ''' <summary>
    ''' New occupations start active.
    ''' </summary>
    Public Property Active As Boolean = True
    Public Property BOTCodeValue As String


    ''' <summary>
    ''' Each navigation is Overridable, so a derived class can override it, and starts as an empty
    ''' HashSet. Code can add to these collections on a new instance without first creating them.
    ''' </summary>
    Public Overridable Property MonthlyPayrolls As ICollection(Of MonthlyPayroll) = New HashSet(Of MonthlyPayroll)
    Public Overridable Property PropertyAllowances As ICollection(Of PropertyAllowance) = New HashSet(Of PropertyAllowance)
    Public Overridable Property PropertyDeductions As ICollection(Of PropertyDeduction) = New HashSet(Of PropertyDeduction)
    Public Overridable Property TROccupationTrainingNeeds As ICollection(Of TROccupationTrainingNeed) = New HashSet(Of TROccupationTrainingNeed)
    Public Overridable Property UnitOccupations As ICollection(Of UnitOccupation) = New HashSet(Of UnitOccupation)
    Public Overridable Property WFRequestTypeRules As ICollection(Of WFRequestTypeRule) = New HashSet(Of WFRequestTypeRule)
    Public Overridable Property IndemnityRules As ICollection(Of IndemnityRule) = New HashSet(Of IndemnityRule)
    Public Overridable Property WFRequestTypeRuleSignatures As ICollection(Of WFRequestTypeRuleSignature) = New HashSet(Of WFRequestTypeRuleSignature)

    Public Overridable Property [Property] As [Property]

    Public Overridable Property WFRequesterRules As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)

    Public Overridable Property OccupationGrades As ICollection(Of OccupationGrade) = New HashSet(Of OccupationGrade)


    Public Overridable Property SystemCollectionOccupations As ICollection(Of SystemCollectionOccupation) = New HashSet(Of SystemCollectionOccupation)

    ''' <summary>
    ''' A second collection of the same WFRequesterRule type. Keep it apart from WFRequesterRules,
    ''' because each is bound to a different relationship.
    ''' </summary>
    Public Overridable Property WFRequesterRules1 As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)

    Public Overridable Property BOAllowanceMappings As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)


    Public Overridable Property BODeductionMappings As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)
    Public Overridable Property BODueSalaryMappings As ICollection(Of BODueSalaryMapping) = New HashSet(Of BODueSalaryMapping)
    Public Overridable Property BOIndemnityMappings As ICollection(Of BOIndemnityMapping) = New HashSet(Of BOIndemnityMapping)
    Public Overridable Property BOStatisticMappings As ICollection(Of BOStatisticMapping) = New HashSet(Of BOStatisticMapping)
    Public Overridable Property BOTicketMappings As ICollection(Of BOTicketMapping) = New HashSet(Of BOTicketMapping)
    Public Overridable Property BOVacationTypeMappings As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)
    ''' <summary>
    ''' Two collections of the same EmployeeMovementOccupation type, told apart only by their
    ''' suffixes. Code must pick the one matching the relationship it walks.
    ''' </summary>
    Public Overridable Property EmployeeMovementOccupations_NewOccupationCode As ICollection(Of EmployeeMovementOccupation) = New HashSet(Of EmployeeMovementOccupation)
    Public Overridable Property EmployeeMovementOccupations_OldOccupationCode As ICollection(Of EmployeeMovementOccupation) = New HashSet(Of EmployeeMovementOccupation)
    Public Overridable Property EventRuleNotifications As ICollection(Of EventRuleNotification) = New HashSet(Of EventRuleNotification)
    Public Overridable Property ReportSignatures As ICollection(Of ReportSignature) = New HashSet(Of ReportSignature)
    ''' <summary>
    ''' A second WFRequestTypeRuleSignature collection, kept apart from WFRequestTypeRuleSignatures
    ''' for the same reason as WFRequesterRules1.
    ''' </summary>
    Public Overridable Property WFRequestTypeRuleSignatures1 As ICollection(Of WFRequestTypeRuleSignature) = New HashSet(Of WFRequestTypeRuleSignature)

End Class
End Namespace
