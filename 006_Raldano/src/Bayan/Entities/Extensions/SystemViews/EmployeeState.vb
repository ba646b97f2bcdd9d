' Provides a fixed list of employee states, each a one-letter code with names in a default and an
' alternate culture. GetAll hands each code to the constructor, which looks up both names under
' the EmployeeStates resource type using the code as the key. The list is rebuilt on each call.
#Region "Imports"

Imports Raldano.Bayan.Resources


#End Region


Namespace Bayan.Entities.Extensions.SystemViews
Public Class EmployeeState

#Region "Properties"

    Public Property EmployeeStateCode As String

    Public Property EmployeeStateName As String

    Public Property EmployeeStateNameAlternate As String

#End Region

    Public Sub New(ByVal EmployeeStateCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
        Dim pResourceType As ResourceType = ResourceType.EmployeeStates
        Me.EmployeeStateCode = EmployeeStateCode
        Me.EmployeeStateName = ResourceManager.GetResourceValue(pResourceType, EmployeeStateCode, DefaultLanguageCultureCode)
        Me.EmployeeStateNameAlternate = ResourceManager.GetResourceValue(pResourceType, EmployeeStateCode, AlternateLanguageCultureCode)
    End Sub

    ''' <summary>
    ''' Returns five entries in the order A, C, S, T, R, which is not alphabetical. The list order
    ''' is exactly the order of the Add calls, so callers that need sorted output must sort it
    ''' themselves.
    ''' </summary>
    Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of EmployeeState)
        Dim pList As New List(Of EmployeeState)
        Dim instance As EmployeeState

        instance = New EmployeeState("A", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New EmployeeState("C", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New EmployeeState("S", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New EmployeeState("T", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New EmployeeState("R", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        Return pList
    End Function

End Class
End Namespace
