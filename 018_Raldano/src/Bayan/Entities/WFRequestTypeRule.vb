' Describes one numbered rule of a request type for a property. The rule matches on occupation,
' employee type, grade, vacation type, role or unit, each given as a single code or ID, and some
' also as a SystemCollection. Each rule owns its signature steps in WFRequestTypeRuleSignatures.
' Nothing in this class says how the criteria combine when several are set.
Namespace Bayan.Entities
    Public Class WFRequestTypeRule
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestTypeID As Int32
        Public Property RuleNumber As Int32
        Public Property OccupationCode As String
        Public Property EmployeeTypeCode As String
        Public Property GradeCode As String
        Public Property VacationTypeCode As String

        ''' <summary>
        ''' RoleID and UnitID are nullable, so a rule can leave them unset. Occupation, unit, role
        ''' and grade each have a collection ID beside the single value, but employee type and
        ''' vacation type have none, so those two take only a single code.
        ''' </summary>
        Public Property RoleID As Int32?
        Public Property UnitID As Int32?
        Public Property OccupationCollectionID As Integer?
        Public Property UnitCollectionID As Integer?
        Public Property RoleCollectionID As Integer?
        Public Property GradeCollectionID As Integer?

        Public Overridable Property AdminUnit As AdminUnit
        Public Overridable Property EmployeeType As EmployeeType
        Public Overridable Property Grade As Grade
        Public Overridable Property Occupation As Occupation
        Public Overridable Property VacationType As VacationType
        Public Overridable Property WFRequestType As WFRequestType
        Public Overridable Property WFRequestTypeRuleSignatures As ICollection(Of WFRequestTypeRuleSignature) = New HashSet(Of WFRequestTypeRuleSignature)
        Public Overridable Property OccupationCollection As SystemCollection
        Public Overridable Property RoleCollection As SystemCollection
        Public Overridable Property UnitCollection As SystemCollection
        Public Overridable Property GradeCollection As SystemCollection
        Public Overridable Property Role As Role

    End Class
End Namespace
