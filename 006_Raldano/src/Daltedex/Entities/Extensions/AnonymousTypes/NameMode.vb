' Pairs a names mode with its display label from the string resources. The constructor looks up
' the label by the mode's name. GetAll returns one entry per mode.
Namespace Daltedex.Entities.Extensions.AnonymousTypes
    Public Class NameMode
        Sub New(ModeID As Constants.NamesModeEnum)
            Dim rm As Resources.ResourceManager = New Resources.ResourceManager()

            Me.ModeID = ModeID
            ' Values other than the two shown leave ModeName as Nothing.
            Select Case Me.ModeID
                Case Constants.NamesModeEnum.PrimaryNames : Me.ModeName = rm.GetResourceItem(Resources.ResourceType.StringResource, "PrimaryNames")
                Case Constants.NamesModeEnum.AlternateNames : Me.ModeName = rm.GetResourceItem(Resources.ResourceType.StringResource, "AlternateNames")
            End Select
        End Sub

        ''' <summary>
        ''' This is an instance function that builds fresh entries, primary names first and then
        ''' alternate.
        ''' </summary>
        Function GetAll() As List(Of NameMode)
            Dim rm As Resources.ResourceManager = New Resources.ResourceManager()
            Dim NamesModes As List(Of NameMode) = New List(Of NameMode)

            NamesModes.Add(New NameMode(Constants.NamesModeEnum.PrimaryNames))
            NamesModes.Add(New NameMode(Constants.NamesModeEnum.AlternateNames))

            Return NamesModes
        End Function

        Public ModeID As Constants.NamesModeEnum
        Public ModeName As String
    End Class
End Namespace
