' Builds the list of request states, each identified by a one-letter code and carrying display
' names in two cultures resolved through the resource manager. The constructor does the lookups,
' and GetAll creates one instance per known code, so every call repeats all of the lookups.
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews

    ''' <summary>
    ''' Represents a Request State
    ''' </summary>
    Public Class WFRequestState
#Region " Properties "
        Public Property RequestStateCode As String
        Public Property RequestStateName As String
        Public Property RequestStateNameAlternate As String
#End Region

#Region " Constructors  "
        ''' <summary>
        ''' Both names come from resource type 53 with the state code itself as the key, looked up
        ''' once for the default culture and once for the alternate one; the code is stored
        ''' unchanged.
        ''' </summary>
        Public Sub New(RequestStateCode As String, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
            Dim RequestStateResourceType As ResourceType = 53
            Me.RequestStateCode = RequestStateCode
            Me.RequestStateName = Resources.ResourceManager.GetResourceValue(RequestStateResourceType, RequestStateCode, DefaultLanguageCultureCode)
            Me.RequestStateNameAlternate = Resources.ResourceManager.GetResourceValue(RequestStateResourceType, RequestStateCode, AlternateLanguageCultureCode)
        End Sub
#End Region

#Region " Public Shared "

        ''' <summary>
        ''' Returns nine states in the fixed order A, C, D, F, I, P, R, S, X, which costs eighteen
        ''' resource lookups per call; any code added here is looked up under that same code as its
        ''' key.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of WFRequestState)
            Dim NewList As New List(Of WFRequestState)
            Dim NewState As WFRequestState

            NewState = New WFRequestState("A", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewList.Add(NewState)

            NewState = New WFRequestState("C", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewList.Add(NewState)

            NewState = New WFRequestState("D", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewList.Add(NewState)

            NewState = New WFRequestState("F", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewList.Add(NewState)

            NewState = New WFRequestState("I", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewList.Add(NewState)

            NewState = New WFRequestState("P", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewList.Add(NewState)

            NewState = New WFRequestState("R", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewList.Add(NewState)

            NewState = New WFRequestState("S", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewList.Add(NewState)

            NewState = New WFRequestState("X", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewList.Add(NewState)

            Return NewList
        End Function

#End Region


    End Class

End Namespace
