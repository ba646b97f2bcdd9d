Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.SystemViews.Rights
Imports Raldano.Daltedex.Interfaces.ST

Namespace Daltedex.Business.ST

    Partial Public Class ST

#Region "Security"

        Public Function GetUser(ByVal ClusterCode As String, ByVal UserID As Integer) As User Implements IST.GetUser
            Return Records(Of User)().FirstOrDefault(Function(U) U.ClusterCode = ClusterCode AndAlso U.UserID = UserID)
        End Function

        ''' <summary>
        ''' The user linked to the employee: same employee number and the employee's property as
        ''' the user's default property.
        ''' </summary>
        Public Function GetUserByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As User Implements IST.GetUserByEmployeeNumber
            Return Records(Of User)().FirstOrDefault(Function(U) U.ClusterCode = ClusterCode AndAlso U.DefaultPropertyCode = PropertyCode AndAlso U.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' The user's flags on the property: the flags stored on the user's property record, with
        ''' the flags of its permission group added (a flag set in either counts as set).
        ''' </summary>
        Public Function GetUserFlags(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As UserFlags Implements IST.GetUserFlags
            Dim UserProperty As UserProperty = Records(Of UserProperty)().FirstOrDefault(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode AndAlso U.UserID = UserID)
            If UserProperty Is Nothing Then Return New UserFlags(String.Empty)
            Dim GroupID As Integer = UserProperty.GroupID
            Dim Group As PermissionGroup = Records(Of PermissionGroup)().FirstOrDefault(Function(G) G.ClusterCode = ClusterCode AndAlso G.PropertyCode = PropertyCode AndAlso G.GroupID = GroupID)
            Return New UserFlags(MergeFlags(UserProperty.UserFlags, If(Group Is Nothing, Nothing, Group.GroupFlags)))
        End Function

        ''' <summary>
        ''' The flags of an authorized employee (EmployeePropertyCode, EmployeeNumber) on the
        ''' property PropertyCode, with the flags of its permission group added.
        ''' </summary>
        Public Function GetEmployeeFlags(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As UserFlags Implements IST.GetEmployeeFlags
            Dim EmployeeProperty As EmployeeProperty = Records(Of EmployeeProperty)().FirstOrDefault(Function(E) E.ClusterCode = ClusterCode AndAlso E.EmployeePropertyCode = EmployeePropertyCode AndAlso E.EmployeeNumber = EmployeeNumber AndAlso E.PropertyCode = PropertyCode)
            If EmployeeProperty Is Nothing Then Return New UserFlags(String.Empty)
            Dim GroupID As Integer = EmployeeProperty.GroupID
            Dim Group As PermissionGroup = Records(Of PermissionGroup)().FirstOrDefault(Function(G) G.ClusterCode = ClusterCode AndAlso G.PropertyCode = PropertyCode AndAlso G.GroupID = GroupID)
            Return New UserFlags(MergeFlags(EmployeeProperty.EmployeeFlags, If(Group Is Nothing, Nothing, Group.GroupFlags)))
        End Function

        ''' <summary>
        ''' Position by position, a flag is "1" when it is set in either string.
        ''' </summary>
        Private Shared Function MergeFlags(ByVal Flags As String, ByVal MoreFlags As String) As String
            Flags = If(Flags, String.Empty)
            MoreFlags = If(MoreFlags, String.Empty)
            Dim Merged As New System.Text.StringBuilder
            For Index As Integer = 0 To Math.Max(Flags.Length, MoreFlags.Length) - 1
                Dim IsSet As Boolean = UserFlags.GetFlagValueByFlagIndex(Index, Flags) OrElse UserFlags.GetFlagValueByFlagIndex(Index, MoreFlags)
                Merged.Append(If(IsSet, "1", "0"))
            Next
            Return Merged.ToString
        End Function

#End Region

    End Class

End Namespace
