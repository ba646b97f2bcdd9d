' Holds one row describing a unit of a property. It covers the unit's identifiers, code and name
' texts, a parent link, an active flag, the unit head's property and employee names, and counts
' and ordering. There is no logic, only auto-implemented properties filled by whatever builds the
' view.
Namespace Bayan.Entities.Extensions.Views
    
    Public Class AdminUnitView
        Public Property ClusterCode As System.String
        Public Property PropertyCode As System.String
        Public Property UnitID As System.Int32
        Public Property UnitCode As System.String
        Public Property UnitName As System.String
        Public Property UnitNameAlternate As System.String
        Public Property UnitCodeName As System.String
        Public Property UnitCodeNameAlternate As System.String
        ''' <summary>
        ''' Nullable, so an absent parent is Nothing rather than 0.
        ''' </summary>
        Public Property ParentUnitID As System.Nullable(Of System.Int32)
        ''' <summary>
        ''' Boolean defaults to False, so a row that never sets this reads as inactive.
        ''' </summary>
        Public Property Active As System.Boolean

        Public Property UnitHeadPropertyCode As System.String
        Public Property UnitHeadPropertyName As System.String
        Public Property UnitHeadPropertyNameAlternate As System.String
        Public Property UnitHeadEmployeeNumber As System.String
        Public Property UnitHeadEmployeeShortName As System.String
        Public Property UnitHeadEmployeeShortNameAlternate As System.String
        Public Property UnitHeadEmployeeStandardName As System.String
        Public Property UnitHeadEmployeeStandardNameAlternate As System.String
        Public Property UnitHeadEmployeeFullName As System.String
        Public Property UnitHeadEmployeeFullNameAlternate As System.String

        ''' <summary>
        ''' These counts and the record order are nullable, so an unset value stays Nothing instead
        ''' of reading as zero.
        ''' </summary>
        Public Property EmployeesCount As System.Nullable(Of System.Int32)
        Public Property UnitsCount As System.Nullable(Of System.Int32)
        Public Property RecordOrder As System.Nullable(Of System.Int32)

        Public Property BOTCodeValue As System.String
        Public Property InterfaceCode As String
    End Class
End Namespace
