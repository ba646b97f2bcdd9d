' Two integer enumerations for cross-tab headers. FieldName lists each column that can appear, and
' FieldType lists the kind of grouping. Members have no explicit values except Currency, so each
' number comes from the member's position in the list.
Namespace Daltedex.Business.Reports.Custom.ProcessingMethod.CrossTabConstants

    ''' <summary>
    ''' ثوابت لواجهة عرض متقابل لترويسة الجدول
    ''' </summary>
    Public Enum FieldName As Integer
		''' <summary>
		''' None takes the value 0, which is the default for an uninitialised FieldName.
		''' CurrencyCode is then 1 and CurrencyName is 2. Inserting a member renumbers every member
		''' after it.
		''' </summary>
		None
		CurrencyCode
		CurrencyName
		CurrencyNameAlternate
		Level1UnitCode
		Level1UnitName
		Level1UnitNameAlternate
		Level1RecordOrder
		Level2UnitCode
		Level2UnitName
		Level2UnitNameAlternate
		Level2RecordOrder
		Level3UnitCode
		Level3UnitName
		Level3UnitNameAlternate
		Level3RecordOrder
		OccupationCode
		OccupationName
		OccupationNameAlternate
		EmployeeNumber
		EmployeeShortName
		EmployeeShortNameAlternate
		EmployeeFullName
		EmployeeFullNameAlternate
		EmployeeStandardName
		EmployeeStandardNameAlternate
	End Enum

	''' <summary>
	''' ثوابت لواجهة عرض متقابل لنوع الترويسة
	''' </summary>
    Public Enum FieldType As Integer
        ''' <summary>
        ''' Starting at 1 means the default value 0 matches no member. The rest follow in order:
        ''' Level1Unit is 2, Level2Unit is 3, and so on up to Employee, which is 7.
        ''' </summary>
        Currency = 1
        Level1Unit
        Level2Unit
        Level3Unit
        LastLevelUnit
        Occupation
        Employee
    End Enum


End Namespace
