' Represents one named, typed grouping of items in a cluster, which rules and mappings point to
' when they target a group rather than a single item. Membership rows tie one item each to this
' collection: admin units, occupations, roles, employee types, grades, allowances, deductions,
' vacation types, employees, workflow actors and indirect actors. The other sets hold records that
' name this collection through one of their own collection-ID fields, and a type with several such
' fields gets one set per field. Every set starts as an empty HashSet, so a new instance never
' holds Nothing there.
Imports System.Collections.Generic

Namespace Bayan.Entities
Partial Public Class SystemCollection
    ''' <summary>
    ''' Membership rows such as SystemCollectionGrade carry the same ClusterCode and CollectionID
    ''' pair, which is how each of them refers back to this collection.
    ''' </summary>
    Public Property ClusterCode As String
    Public Property CollectionID As Integer
    Public Property CollectionName As String
    Public Property CollectionNameAlternate As String
    ''' <summary>
    ''' Names the category of this collection; the matching SystemCollectionType reference appears
    ''' further down.
    ''' </summary>
    Public Property CollectionTypeID As Integer

    Public Overridable Property Cluster As Cluster
    ''' <summary>
    ''' These are membership sets. Each row adds one admin unit, occupation or role to this
    ''' collection, so a collection can group any number of each.
    ''' </summary>
    Public Overridable Property SystemCollectionAdminUnits As ICollection(Of SystemCollectionAdminUnit) = New HashSet(Of SystemCollectionAdminUnit)
    Public Overridable Property SystemCollectionOccupations As ICollection(Of SystemCollectionOccupation) = New HashSet(Of SystemCollectionOccupation)
    Public Overridable Property SystemCollectionRoles As ICollection(Of SystemCollectionRole) = New HashSet(Of SystemCollectionRole)
    ''' <summary>
    ''' WFRequestTypeRuleSignature has separate occupation, role and unit collection fields, so it
    ''' gets three sets here. Each suffix names the field that points to this collection. A
    ''' signature that uses this collection in two of those fields belongs in both sets.
    ''' </summary>
    Public Overridable Property WFRequestTypeRuleSignatures_OccupationCollectionID As ICollection(Of WFRequestTypeRuleSignature) = New HashSet(Of WFRequestTypeRuleSignature)
    Public Overridable Property WFRequestTypeRuleSignatures_RoleCollectionID As ICollection(Of WFRequestTypeRuleSignature) = New HashSet(Of WFRequestTypeRuleSignature)
    Public Overridable Property WFRequestTypeRuleSignatures_UnitCollectionID As ICollection(Of WFRequestTypeRuleSignature) = New HashSet(Of WFRequestTypeRuleSignature)
    ''' <summary>
    ''' This set holds workflow request actors that are members of the collection; indirect actors
    ''' have their own set further down.
    ''' </summary>
    Public Overridable Property SystemCollectionWFRequestActors As ICollection(Of SystemCollectionWFRequestActor) = New HashSet(Of SystemCollectionWFRequestActor)
    ''' <summary>
    ''' WFRequestTypeRule is split the same way as the signatures. A fourth set, for its grade
    ''' collection field, appears further down.
    ''' </summary>
    Public Overridable Property WFRequestTypeRules_OccupationCollectionID As ICollection(Of WFRequestTypeRule) = New HashSet(Of WFRequestTypeRule)
    Public Overridable Property WFRequestTypeRules_RoleCollectionID As ICollection(Of WFRequestTypeRule) = New HashSet(Of WFRequestTypeRule)
    Public Overridable Property WFRequestTypeRules_UnitCollectionID As ICollection(Of WFRequestTypeRule) = New HashSet(Of WFRequestTypeRule)
    Public Overridable Property SystemCollectionEmployeeTypes As ICollection(Of SystemCollectionEmployeeType) = New HashSet(Of SystemCollectionEmployeeType)
    Public Overridable Property SystemCollectionGrades As ICollection(Of SystemCollectionGrade) = New HashSet(Of SystemCollectionGrade)
    ''' <summary>
    ''' WFRequesterRule gets one set per collection field: employee type, grade, occupation and
    ''' unit.
    ''' </summary>
    Public Overridable Property WFRequesterRules_EmployeeTypeCollectionID As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)
    Public Overridable Property WFRequesterRules_GradeCollectionID As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)
    Public Overridable Property WFRequesterRules_OccupationCollectionID As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)
    Public Overridable Property WFRequesterRules_UnitCollectionID As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)
    Public Overridable Property WFRequestTypeRules_GradeCollectionID As ICollection(Of WFRequestTypeRule) = New HashSet(Of WFRequestTypeRule)
    ''' <summary>
    ''' Each BO mapping kind gets one set per collection field it has. Allowance mappings have an
    ''' AllowanceCollectionID field in addition to the employee type, grade, occupation and unit
    ''' fields. Their employee-collection set is grouped further down with the others.
    ''' </summary>
    Public Overridable Property BOAllowanceMappings_AllowanceCollectionID As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)
    Public Overridable Property BOAllowanceMappings_EmployeeTypeCollectionID As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)
    Public Overridable Property BOAllowanceMappings_GradeCollectionID As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)
    Public Overridable Property BOAllowanceMappings_OccupationCollectionID As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)
    Public Overridable Property BOAllowanceMappings_UnitCollectionID As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)
    ''' <summary>
    ''' Deduction mappings follow the allowance pattern, with DeductionCollectionID as the item
    ''' field.
    ''' </summary>
    Public Overridable Property BODeductionMappings_DeductionCollectionID As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)
    Public Overridable Property BODeductionMappings_EmployeeTypeCollectionID As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)
    Public Overridable Property BODeductionMappings_GradeCollectionID As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)
    Public Overridable Property BODeductionMappings_OccupationCollectionID As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)
    Public Overridable Property BODeductionMappings_UnitCollectionID As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)
    ''' <summary>
    ''' Due-salary, indemnity, statistic and ticket mappings have only employee type, grade,
    ''' occupation and unit sets here. Each also has an employee-collection set further down.
    ''' </summary>
    Public Overridable Property BODueSalaryMappings_EmployeeTypeCollectionID As ICollection(Of BODueSalaryMapping) = New HashSet(Of BODueSalaryMapping)
    Public Overridable Property BODueSalaryMappings_GradeCollectionID As ICollection(Of BODueSalaryMapping) = New HashSet(Of BODueSalaryMapping)
    Public Overridable Property BODueSalaryMappings_OccupationCollectionID As ICollection(Of BODueSalaryMapping) = New HashSet(Of BODueSalaryMapping)
    Public Overridable Property BODueSalaryMappings_UnitCollectionID As ICollection(Of BODueSalaryMapping) = New HashSet(Of BODueSalaryMapping)
    Public Overridable Property BOIndemnityMappings_EmployeeTypeCollectionID As ICollection(Of BOIndemnityMapping) = New HashSet(Of BOIndemnityMapping)
    Public Overridable Property BOIndemnityMappings_GradeCollectionID As ICollection(Of BOIndemnityMapping) = New HashSet(Of BOIndemnityMapping)
    Public Overridable Property BOIndemnityMappings_OccupationCollectionID As ICollection(Of BOIndemnityMapping) = New HashSet(Of BOIndemnityMapping)
    Public Overridable Property BOIndemnityMappings_UnitCollectionID As ICollection(Of BOIndemnityMapping) = New HashSet(Of BOIndemnityMapping)
    Public Overridable Property BOStatisticMappings_EmployeeTypeCollectionID As ICollection(Of BOStatisticMapping) = New HashSet(Of BOStatisticMapping)
    Public Overridable Property BOStatisticMappings_GradeCollectionID As ICollection(Of BOStatisticMapping) = New HashSet(Of BOStatisticMapping)
    Public Overridable Property BOStatisticMappings_OccupationCollectionID As ICollection(Of BOStatisticMapping) = New HashSet(Of BOStatisticMapping)
    Public Overridable Property BOStatisticMappings_UnitCollectionID As ICollection(Of BOStatisticMapping) = New HashSet(Of BOStatisticMapping)
    Public Overridable Property BOTicketMappings_EmployeeTypeCollectionID As ICollection(Of BOTicketMapping) = New HashSet(Of BOTicketMapping)
    Public Overridable Property BOTicketMappings_GradeCollectionID As ICollection(Of BOTicketMapping) = New HashSet(Of BOTicketMapping)
    Public Overridable Property BOTicketMappings_OccupationCollectionID As ICollection(Of BOTicketMapping) = New HashSet(Of BOTicketMapping)
    Public Overridable Property BOTicketMappings_UnitCollectionID As ICollection(Of BOTicketMapping) = New HashSet(Of BOTicketMapping)
    ''' <summary>
    ''' Vacation-type mappings have five sets here; the fifth is for the field that names a
    ''' collection of vacation types.
    ''' </summary>
    Public Overridable Property BOVacationTypeMappings_EmployeeTypeCollectionID As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)
    Public Overridable Property BOVacationTypeMappings_GradeCollectionID As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)
    Public Overridable Property BOVacationTypeMappings_OccupationCollectionID As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)
    Public Overridable Property BOVacationTypeMappings_UnitCollectionID As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)
    Public Overridable Property BOVacationTypeMappings_VacationTypeCollectionID As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)
    ''' <summary>
    ''' These are membership rows for allowances, deductions and vacation types, and each row
    ''' carries a PropertyCode as well as the item code.
    ''' </summary>
    Public Overridable Property SystemCollectionAllowances As ICollection(Of SystemCollectionAllowance) = New HashSet(Of SystemCollectionAllowance)
    Public Overridable Property SystemCollectionDeductions As ICollection(Of SystemCollectionDeduction) = New HashSet(Of SystemCollectionDeduction)
    Public Overridable Property SystemCollectionVacationTypes As ICollection(Of SystemCollectionVacationType) = New HashSet(Of SystemCollectionVacationType)
    ''' <summary>
    ''' Vacation entitlements and their extras can each point here as an employee-type collection or
    ''' a grade collection, so each type gets two sets.
    ''' </summary>
    Public Overridable Property VacationEntitlements_EmployeeTypeCollectionID As ICollection(Of VacationEntitlement) = New HashSet(Of VacationEntitlement)
    Public Overridable Property VacationEntitlements_GradeCollectionID As ICollection(Of VacationEntitlement) = New HashSet(Of VacationEntitlement)
    ''' <summary>
    ''' This is a single reference that matches CollectionTypeID; unlike the sets, it starts as
    ''' Nothing.
    ''' </summary>
    Public Overridable Property SystemCollectionType As SystemCollectionType
    Public Overridable Property SystemCollectionWFRequestIndirectActors As ICollection(Of SystemCollectionWFRequestIndirectActor) = New HashSet(Of SystemCollectionWFRequestIndirectActor)
    Public Overridable Property VacationEntitlementsExtras_EmployeeTypeCollectionID As ICollection(Of VacationEntitlementsExtra) = New HashSet(Of VacationEntitlementsExtra)
    Public Overridable Property VacationEntitlementsExtras_GradeCollectionID As ICollection(Of VacationEntitlementsExtra) = New HashSet(Of VacationEntitlementsExtra)
    ''' <summary>
    ''' Event-rule notifications can name this collection as the recipient occupation, unit or role
    ''' group.
    ''' </summary>
    Public Overridable Property EventRuleNotifications_RecipientOccupationCollectionID As ICollection(Of EventRuleNotification) = New HashSet(Of EventRuleNotification)
    Public Overridable Property EventRuleNotifications_RecipientUnitCollectionID As ICollection(Of EventRuleNotification) = New HashSet(Of EventRuleNotification)
    Public Overridable Property EventRuleNotifications_RecipientRoleCollectionID As ICollection(Of EventRuleNotification) = New HashSet(Of EventRuleNotification)
    ''' <summary>
    ''' Workflow notification rules can name this collection as the recipient actor, role or
    ''' indirect-actor group.
    ''' </summary>
    Public Overridable Property WFNotificationRules_RecipientActorCollectionID As ICollection(Of WFNotificationRule) = New HashSet(Of WFNotificationRule)
    Public Overridable Property WFNotificationRules_RecipientRoleCollectionID As ICollection(Of WFNotificationRule) = New HashSet(Of WFNotificationRule)
    Public Overridable Property WFNotificationRules_RecipientIndirectActorCollectionID As ICollection(Of WFNotificationRule) = New HashSet(Of WFNotificationRule)
    ''' <summary>
    ''' These are the employee-collection sets for the seven BO mapping kinds. Every name after the
    ''' first uses a double underscore, so code that refers to them must use that exact spelling.
    ''' </summary>
    Public Overridable Property BOAllowanceMappings_EmployeeCollectionID As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)
    Public Overridable Property BODeductionMappings__EmployeeCollectionID As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)
    Public Overridable Property BODueSalaryMappings__EmployeeCollectionID As ICollection(Of BODueSalaryMapping) = New HashSet(Of BODueSalaryMapping)
    Public Overridable Property BOIndemnityMappings__EmployeeCollectionID As ICollection(Of BOIndemnityMapping) = New HashSet(Of BOIndemnityMapping)
    Public Overridable Property BOStatisticMappings__EmployeeCollectionID As ICollection(Of BOStatisticMapping) = New HashSet(Of BOStatisticMapping)
    Public Overridable Property BOTicketMappings__EmployeeCollectionID As ICollection(Of BOTicketMapping) = New HashSet(Of BOTicketMapping)
    Public Overridable Property BOVacationTypeMappings__EmployeeCollectionID As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)
    ''' <summary>
    ''' These are membership rows for individual employees, and each is identified by PropertyCode
    ''' and EmployeeNumber.
    ''' </summary>
    Public Overridable Property SystemCollectionEmployees As ICollection(Of SystemCollectionEmployee) = New HashSet(Of SystemCollectionEmployee)

End Class
End Namespace
