' Carries one row describing an occupation within a unit of a property, next to the matching
' parent property, parent unit and parent occupation, plus the employees attached to it. Each
' value has a name and an alternate name. The class has only auto-implemented properties and no
' behaviour, so every value is whatever the code filling the row assigns.
Namespace Bayan.Entities.Extensions.Views
   
    Public Class AdminUnitOccupationView
        Public Property ClusterCode As System.String
        Public Property PropertyCode As System.String
        Public Property PropertyName As System.String
        Public Property PropertyNameAlternate As System.String

        Public Property UnitID As System.Int32
        Public Property UnitName As System.String
        Public Property UnitNameAlternate As System.String

        Public Property OccupationCode As System.String
        Public Property OccupationName As System.String
        Public Property OccupationNameAlternate As System.String


        Public Property ParentPropertyCode As System.String
        Public Property ParentPropertyName As System.String
        Public Property ParentPropertyNameAlternate As System.String

        ''' <summary>
        ''' Nullable, unlike UnitID, so a row can carry no parent unit; UnitID itself reads as 0
        ''' when never set.
        ''' </summary>
        Public Property ParentUnitID As System.Nullable(Of System.Int32)
        Public Property ParentUnitName As System.String
        Public Property ParentUnitNameAlternate As System.String

        Public Property ParentOccupationCode As System.String
        Public Property ParentOccupationName As System.String
        Public Property ParentOccupationNameAlternate As System.String

        ''' <summary>
        ''' No constructor creates this list, so it stays Nothing until a caller assigns one.
        ''' </summary>
        Public Property Employees As List(Of AnonymousTypes.EmployeeShortView)
  
    End Class

End Namespace
