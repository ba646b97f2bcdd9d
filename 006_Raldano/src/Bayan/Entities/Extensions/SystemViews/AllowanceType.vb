' Lists the allowance types, pairing each enum value with a name fetched from the resource store,
' using the enum member's name as the key.
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews
Public Class AllowanceType

    Public Property TypeID As Constants.AllowanceTypes
    Public Property TypeName As String

    Sub New(ByVal TypeID As Constants.AllowanceTypes)
        Dim rt As ResourceType = ResourceType.AllowanceType

        Me.TypeID = TypeID

        ' No culture is passed here, unlike the other views, so the culture used for the lookup is
        ' left to ResourceManager.
        TypeName = ResourceManager.GetResourceValue(rt, TypeID.ToString, Nothing)
    End Sub

    Shared Function GetAll() As List(Of AllowanceType)
        Dim lst As New List(Of AllowanceType)
        Dim l As AllowanceType

        l = New AllowanceType(Constants.AllowanceTypes.Cash)
        lst.Add(l)

        l = New AllowanceType(Constants.AllowanceTypes.Inkind)
        lst.Add(l)

        Return lst
    End Function

End Class
End Namespace
