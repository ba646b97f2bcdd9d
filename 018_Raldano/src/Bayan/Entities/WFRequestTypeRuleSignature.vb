' Defines one signature step of a request-type rule, naming the property and the occupation, role,
' unit, designation or SystemCollection that fills the step, with SignatureOrder giving its place.
' RequestTypeID and RuleNumber, together with the cluster and property codes, link the step back
' to its WFRequestTypeRule.
Namespace Bayan.Entities
    Public Class WFRequestTypeRuleSignature
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestTypeID As Int32
        Public Property RuleNumber As Int32
        Public Property SignatureNumber As Int32
        Public Property SignaturePropertyCode As String
        Public Property OccupationCode As String

        ''' <summary>
        ''' SignatureOrder is not nullable, so every step carries an order; it reads 0 if the code
        ''' never sets it.
        ''' </summary>
        Public Property SignatureOrder As Int32
        Public Property RoleID As Int32?
        Public Property UnitID As Int32?
        ''' <summary>
        ''' RecursiveLevel is nullable but starts at 0, so a new step reads 0 rather than Nothing.
        ''' </summary>
        Public Property RecursiveLevel As Int32? = 0
        Public Property OccupationCollectionID As Integer?
        Public Property UnitCollectionID As Integer?
        Public Property RoleCollectionID As Integer?
        Public Property DesignationID As Integer?


        Public Overridable Property AdminUnit As AdminUnit
        Public Overridable Property Occupation As Occupation
        Public Overridable Property WFRequestTypeRule As WFRequestTypeRule
        Public Overridable Property [Property] As [Property]
        Public Overridable Property OccupationCollection As SystemCollection
        Public Overridable Property RoleCollection As SystemCollection
        Public Overridable Property UnitCollection As SystemCollection
        Public Overridable Property Designation As Designation

        ''' <summary>
        ''' Occupation and Occupation1 both point to Occupation, and nothing in this class says
        ''' which one OccupationCode feeds.
        ''' </summary>
        Public Overridable Property Occupation1 As Occupation
        Public Overridable Property Role As Role
    End Class
End Namespace
