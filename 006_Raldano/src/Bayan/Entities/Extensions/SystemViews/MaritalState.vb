' Builds marital state records that pair a fixed code with names fetched from
' Resources.ResourceManager for a default and an alternate culture, under both the MaritalStateM
' and MaritalStateF resource types. GetAll creates one record per supported code, and the
' constructor does every lookup, so each record is complete once it is built.
Namespace Bayan.Entities.Extensions.SystemViews
    Public Class MaritalState

        Public Property MaritalStateCode As String
        Public Property MaritalStateNameM As String
        Public Property MaritalStateNameALternateM As String

        Public Property MaritalStateNameF As String
        Public Property MaritalStateNameALternateF As String


        ''' <summary>
        ''' Four lookups share the code: the default and alternate culture under MaritalStateM, then
        ''' both cultures again under MaritalStateF.
        ''' </summary>
        Public Sub New(ByVal MaritalStateCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
            Dim ResourceType As Resources.ResourceType = Resources.ResourceType.MaritalStateM

            Me.MaritalStateCode = MaritalStateCode
            Me.MaritalStateNameM = Resources.ResourceManager.GetResourceValue(ResourceType, MaritalStateCode, DefaultLanguageCultureCode)
            Me.MaritalStateNameALternateM = Resources.ResourceManager.GetResourceValue(ResourceType, MaritalStateCode, AlternateLanguageCultureCode)

            ' The F lookups must come after this reassignment; placed above it, they would read
            ' the M resources.
            ResourceType = Resources.ResourceType.MaritalStateF
            Me.MaritalStateNameF = Resources.ResourceManager.GetResourceValue(ResourceType, MaritalStateCode, DefaultLanguageCultureCode)
            Me.MaritalStateNameALternateF = Resources.ResourceManager.GetResourceValue(ResourceType, MaritalStateCode, AlternateLanguageCultureCode)

        End Sub
        ''' <summary>
        ''' Returns a new list in the fixed order D, M, S, W, which costs sixteen resource lookups
        ''' per call.
        ''' </summary>
        Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of MaritalState)
            Dim Result As New List(Of MaritalState)

            Dim currentState As MaritalState
            currentState = New MaritalState("D", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            Result.Add(currentState)

            currentState = New MaritalState("M", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            Result.Add(currentState)

            currentState = New MaritalState("S", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            Result.Add(currentState)

            currentState = New MaritalState("W", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            Result.Add(currentState)

            Return Result
        End Function

    End Class
End Namespace
