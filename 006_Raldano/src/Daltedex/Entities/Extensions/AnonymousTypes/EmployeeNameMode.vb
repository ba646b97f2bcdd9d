' Pairs each employee-names mode with a display label read from the string resources. The
' constructor stores the mode and looks up a label whose resource key matches the mode's name.
' GetAll builds one such entry for each of the three modes, for use as a selection list.
Namespace Daltedex.Entities.Extensions.AnonymousTypes
    Public Class EmployeeNameMode
        Sub New(ModeID As Constants.EmployeeNamesModeEnum)
            Dim rm As Resources.ResourceManager = New Resources.ResourceManager()

            Me.ModeID = ModeID
            ' A mode outside these three cases leaves ModeName as Nothing.
            Select Case Me.ModeID
                Case Constants.EmployeeNamesModeEnum.ShortNames : Me.ModeName = rm.GetResourceItem(Resources.ResourceType.StringResource, "ShortNames")
                Case Constants.EmployeeNamesModeEnum.StandardNames : Me.ModeName = rm.GetResourceItem(Resources.ResourceType.StringResource, "StandardNames")
                Case Constants.EmployeeNamesModeEnum.FullNames : Me.ModeName = rm.GetResourceItem(Resources.ResourceType.StringResource, "FullNames")
            End Select
        End Sub

        ''' <summary>
        ''' GetAll is an instance function, so callers need an existing object. It returns new
        ''' entries in the order short, standard, full.
        ''' </summary>
        Function GetAll() As List(Of EmployeeNameMode)
            Dim rm As Resources.ResourceManager = New Resources.ResourceManager()
            Dim EmployeeNamesModes As List(Of EmployeeNameMode) = New List(Of EmployeeNameMode)

            EmployeeNamesModes.Add(New EmployeeNameMode(Constants.EmployeeNamesModeEnum.ShortNames))
            EmployeeNamesModes.Add(New EmployeeNameMode(Constants.EmployeeNamesModeEnum.StandardNames))
            EmployeeNamesModes.Add(New EmployeeNameMode(Constants.EmployeeNamesModeEnum.FullNames))

            Return EmployeeNamesModes
        End Function

#Region "Properties"
        Public ModeID As Constants.EmployeeNamesModeEnum

        Public ModeName As String
#End Region
    End Class
End Namespace
