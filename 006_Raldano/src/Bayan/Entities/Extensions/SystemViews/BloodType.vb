' Supplies the fixed list of blood type codes, without localization. GetAll returns eight entries
' in a set order, each ABO group in turn with its negative form listed before its positive form.
Namespace Bayan.Entities.Extensions.SystemViews

    Public Class BloodType

        Public Property BloodTypeCode As String

        ''' <summary>
        ''' Each call creates a new list of new objects, so changing one returned list does not
        ''' affect later calls.
        ''' </summary>
        Public Shared Function GetAll() As List(Of BloodType)
            Dim Types As New List(Of BloodType)

            Dim Type As BloodType

            Type = New BloodType
            Type.BloodTypeCode = "A-"
            Types.Add(Type)

            Type = New BloodType
            Type.BloodTypeCode = "A+"
            Types.Add(Type)

            Type = New BloodType
            Type.BloodTypeCode = "AB-"
            Types.Add(Type)

            Type = New BloodType
            Type.BloodTypeCode = "AB+"
            Types.Add(Type)

            Type = New BloodType
            Type.BloodTypeCode = "B-"
            Types.Add(Type)

            Type = New BloodType
            Type.BloodTypeCode = "B+"
            Types.Add(Type)

            Type = New BloodType
            Type.BloodTypeCode = "O-"
            Types.Add(Type)

            Type = New BloodType
            Type.BloodTypeCode = "O+"
            Types.Add(Type)

            Return Types

        End Function

    End Class

End Namespace
