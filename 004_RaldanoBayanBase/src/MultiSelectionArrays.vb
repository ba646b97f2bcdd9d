''' <summary>
''' Bit flags for which multi-select filter lists a report uses; values are powers of two, so
''' EmployeeTypes Or AdminUnits gives 5.
''' </summary>
<Flags>
Public Enum MultiSelectionArrays

    EmployeeTypes = 1
    EmployeeStates = 2
    AdminUnits = 4
    Occupations = 8
    VacationTypes = 16

End Enum
