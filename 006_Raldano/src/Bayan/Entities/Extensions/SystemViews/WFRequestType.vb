' Defines the fixed catalogue of workflow request types, each with names from the resource manager
' and a set of classification codes. The constructor fills the names and the defaults shared by
' every type, and GetAll then creates types 1 to 14 and sets the category, system code and impact
' for each. The impact IDs used here, 1 to 3, are the IDs that WFRequestTypeImpact.GetAll builds.
' The default closing agent ID 2 is one of the two IDs that WFRequestTypeClosingAgent.GetAll
' builds.
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.SystemViews
    ''' <summary>
    ''' Represents the system Views structure for RequestType
    ''' </summary>
    Public Class WFRequestType
#Region " Properties "
        Public Property RequestTypeID As Int32
        Public Property RequestTypeName As String
        Public Property RequestTypeNameAlternate As String
        Public Property Used As Boolean
        Public Property ProtectedInBayan As Boolean
        Public Property RequestCatCode As String
        Public Property RuleSubjectCode As String
        Public Property AutoPost As Boolean
        Public Property SystemCode As Integer
        Public Property RequestTypeImpactID As Integer
        Public Property ByPassImpact As Boolean
        Public Property RequestTypeClosingAgentID As Integer
#End Region

#Region " Constructor "
        ''' <summary>
        ''' Names come from resource type 54 under the key "I" plus the ID padded to at least two
        ''' digits, so 7 gives "I07" and 14 gives "I14"; PadLeft never truncates, so 123 would give
        ''' "I123".
        ''' </summary>
        Public Sub New(RequestTypeID As Int32, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
            Dim RequestTypeResourceType As ResourceType = 54
            Me.RequestTypeID = RequestTypeID
            Me.RequestTypeName = Resources.ResourceManager.GetResourceValue(RequestTypeResourceType, "I"c & RequestTypeID.ToString().PadLeft(2, "0"c), DefaultLanguageCultureCode)
            Me.RequestTypeNameAlternate = Resources.ResourceManager.GetResourceValue(RequestTypeResourceType, "I"c & RequestTypeID.ToString().PadLeft(2, "0"c), AlternateLanguageCultureCode)
            ' GetAll never overrides these defaults, so they hold for every type it builds; only
            ' RequestCatCode, SystemCode, RequestTypeImpactID and ByPassImpact are set per type.
            Me.Used = False
            Me.ProtectedInBayan = False
            Me.RuleSubjectCode = "E"
            Me.AutoPost = False
            Me.RequestTypeClosingAgentID = 2
        End Sub

#End Region

#Region " Public Methods "
        ''' <summary>
        ''' Returns 14 types in ID order, with SystemCode equal to RequestTypeID for each and
        ''' ByPassImpact false throughout; the category codes used are E, S and G, with G only for
        ''' type 5.
        ''' </summary>
        Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of WFRequestType)
            Dim ReqT As New List(Of WFRequestType)
            Dim RequestType As WFRequestType

            'First Module
            RequestType = New WFRequestType(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            RequestType.RequestCatCode = "E"
            RequestType.SystemCode = 1
            RequestType.RequestTypeImpactID = 3
            RequestType.ByPassImpact = False
            ReqT.Add(RequestType)

            'Salary Increment Accept
            RequestType = New WFRequestType(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            RequestType.RequestCatCode = "S"
            RequestType.SystemCode = 2
            RequestType.RequestTypeImpactID = 3
            RequestType.ByPassImpact = False
            ReqT.Add(RequestType)
            'Salary Increment Reject
            RequestType = New WFRequestType(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            RequestType.RequestCatCode = "S"
            RequestType.SystemCode = 3
            RequestType.RequestTypeImpactID = 2
            RequestType.ByPassImpact = False
            ReqT.Add(RequestType)

            'For Finance No.4
            RequestType = New WFRequestType(4, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            RequestType.RequestCatCode = "S"
            RequestType.SystemCode = 4
            RequestType.RequestTypeImpactID = 2
            RequestType.ByPassImpact = False
            ReqT.Add(RequestType)


            'For Finance For 5 Purchase requisition   
            'for employees of the unit with impact 1
            RequestType = New WFRequestType(5, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            RequestType.RequestCatCode = "G"
            RequestType.SystemCode = 5
            RequestType.RequestTypeImpactID = 1
            RequestType.ByPassImpact = False
            ReqT.Add(RequestType)

            RequestType = New WFRequestType(6, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            RequestType.RequestCatCode = "S"
            RequestType.SystemCode = 6
            RequestType.RequestTypeImpactID = 3
            RequestType.ByPassImpact = False
            ReqT.Add(RequestType)

            ' Types 7 to 10 share category E and impact 3, so they are built in a loop; SystemCode
            ' follows the loop counter, which keeps it equal to the ID.
            For i As Int32 = 7 To 10
                RequestType = New WFRequestType(i, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
                RequestType.RequestCatCode = "E"
                RequestType.SystemCode = i
                RequestType.RequestTypeImpactID = 3
                RequestType.ByPassImpact = False
                ReqT.Add(RequestType)
            Next

            'طلب تسفير
            RequestType = New WFRequestType(11, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            RequestType.RequestCatCode = "E"
            RequestType.SystemCode = 11
            RequestType.RequestTypeImpactID = 2
            RequestType.ByPassImpact = False
            ReqT.Add(RequestType)

            'طلب صيانة
            RequestType = New WFRequestType(12, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            RequestType.RequestCatCode = "E"
            RequestType.SystemCode = 12
            RequestType.RequestTypeImpactID = 1
            RequestType.ByPassImpact = False
            ReqT.Add(RequestType)

            'طلب تدريب
            RequestType = New WFRequestType(13, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            RequestType.RequestCatCode = "E"
            RequestType.SystemCode = 13
            RequestType.RequestTypeImpactID = 3
            RequestType.ByPassImpact = False
            ReqT.Add(RequestType)

            RequestType = New WFRequestType(14, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            RequestType.RequestCatCode = "S"
            RequestType.SystemCode = 14
            RequestType.RequestTypeImpactID = 3
            RequestType.ByPassImpact = False
            ReqT.Add(RequestType)

            ' Impact IDs by type: 1 for types 5 and 12; 2 for types 3, 4 and 11; 3 for all the
            ' others.
            Return ReqT
        End Function

#End Region

    End Class
End Namespace
