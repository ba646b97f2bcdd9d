' Lists the application's subsystems by single-letter code, each with a name in a default and an
' alternate culture taken from the BayanSystem resource set. The constructor resolves the names,
' and GetAll fixes which codes exist and whether each is offered among user systems.
Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.SystemViews

    Public Class BayanSystem

        Public Property SystemCode As String

        Public Property SystemName As String

        Public Property SystemNameAlternate As String

        ''' <summary>
        ''' The constructor leaves this False. Only GetAll sets it, so instances built elsewhere
        ''' stay False unless it is assigned.
        ''' </summary>
        Public Property ShowInUserSystems As Boolean

        Public Sub New(SystemCode As String, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
            Dim ResourceType As ResourceType = Resources.ResourceType.BayanSystem

            Me.SystemCode = SystemCode
            ' The system code itself is the resource key, unlike the "I"-prefixed numeric keys
            ' used for mapping types in the same resource set.
            Me.SystemName = Resources.ResourceManager.GetResourceValue(ResourceType, SystemCode, DefaultLanguageCultureCode)
            Me.SystemNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, SystemCode, AlternateLanguageCultureCode)
        End Sub

        ''' <summary>
        ''' Returns eight systems in alphabetical code order. A, H, M, P and T are flagged True,
        ''' while B, S and W are flagged False.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of BayanSystem)
            Dim Systems As New List(Of BayanSystem)

            ' A local named System hides the System namespace inside this method, so a namespace
            ' reference here would need Global.System.
            Dim System As BayanSystem

            System = New BayanSystem("A", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            System.ShowInUserSystems = True
            Systems.Add(System)

            System = New BayanSystem("B", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            System.ShowInUserSystems = False
            Systems.Add(System)

            System = New BayanSystem("H", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            System.ShowInUserSystems = True
            Systems.Add(System)

            System = New BayanSystem("M", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            System.ShowInUserSystems = True
            Systems.Add(System)

            System = New BayanSystem("P", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            System.ShowInUserSystems = True
            Systems.Add(System)

            System = New BayanSystem("S", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            System.ShowInUserSystems = False
            Systems.Add(System)

            System = New BayanSystem("T", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            System.ShowInUserSystems = True
            Systems.Add(System)

            System = New BayanSystem("W", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            System.ShowInUserSystems = False
            Systems.Add(System)

            Return Systems

        End Function

    End Class

End Namespace
