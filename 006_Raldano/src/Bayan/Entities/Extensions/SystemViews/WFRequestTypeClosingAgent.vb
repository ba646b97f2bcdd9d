' Provides the two request-closing agents, each with a default-culture and an alternate-culture
' name looked up from the resource manager when the object is built.
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.SystemViews

    ''' <summary>
    ''' Represent the Sytem Views Strucure for System Views
    ''' </summary>
    Public Class WFRequestTypeClosingAgent
#Region " Properties "
        Public Property ClosingAgentID As Int32
        Public Property ClosingAgentName As String
        Public Property ClosingAgentNameAlternate As String
#End Region

#Region " Constructors "
        ''' <summary>
        ''' Names come from resource type 63 under the key "I" plus the ID padded to two digits, so
        ''' agent 1 uses "I01" and agent 2 uses "I02".
        ''' </summary>
        Public Sub New(ClosingAgentID As Int32, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
            Dim RequestTypeClosingAgentType As ResourceType = 63
            Me.ClosingAgentID = ClosingAgentID
            Me.ClosingAgentName = Resources.ResourceManager.GetResourceValue(RequestTypeClosingAgentType, "I" + CStr(ClosingAgentID).PadLeft(2, "0"c), DefaultLanguageCultureCode)
            Me.ClosingAgentNameAlternate = Resources.ResourceManager.GetResourceValue(RequestTypeClosingAgentType, "I" + CStr(ClosingAgentID).PadLeft(2, "0"c), AlternateLanguageCultureCode)
        End Sub
#End Region

#Region " Public Shared "

        ''' <summary>
        ''' Builds a new list of agents 1 and 2 on each call; WFRequestType gives ID 2 to every
        ''' request type by default.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of WFRequestTypeClosingAgent)
            Dim newList As List(Of WFRequestTypeClosingAgent) = New List(Of WFRequestTypeClosingAgent)()
            Dim Agent As WFRequestTypeClosingAgent

            Agent = New WFRequestTypeClosingAgent(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            newList.Add(Agent)

            Agent = New WFRequestTypeClosingAgent(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            newList.Add(Agent)
            Return newList
        End Function

#End Region


    End Class

End Namespace
