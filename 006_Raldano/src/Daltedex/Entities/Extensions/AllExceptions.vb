' Declares the domain's business-rule exceptions, one class per rejected condition, covering
' occupations, passwords, payroll months and calculation, vouchers, overtime, tickets, salary
' advances, dependants, swipe and timekeeping records, service charges, shifts and vacations,
' training links and user sign-in. Every class derives from an ExceptionsBase type and overrides
' ErrorNo with a fixed code string, and that code is what tells one failure from another. Classes
' that carry context do it in one of two ways. Some add their values to the inherited
' ExceptionKeyWords list in the constructor. Others keep them in public fields and override
' Message to format them into the inherited message text. A few do both.
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Entities.Extensions
  Public Class OccupationCantBeDeactivatedException
    Inherits Core.ExceptionsBase

    ''' <summary>
    ''' Settable after construction, but the keyword is built from the value passed to the
    ''' constructor, so assigning EntityName later leaves the keyword holding the original name.
    ''' </summary>
    Public Property EntityName As String
    Sub New(EntityName As String)
      Me.EntityName = EntityName
      ' Passes True as the keyword's second argument, while most keyword-carrying classes below
      ' pass False; the flag's meaning lives in Core.ExceptionKeyWord.
      Me.ExceptionKeyWords.Add(New Core.ExceptionKeyWord(EntityName, True))
    End Sub
    ''' <summary>
    ''' Returns a literal on every read, so the code cannot vary per instance. A new rule needs a
    ''' new class, not a new value on an existing one.
    ''' </summary>
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00208"
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Unlike the exception above, this one and the grade exception that follows take no arguments,
  ''' so nothing identifies which occupation was refused.
  ''' </summary>
  Public Class OccupationWithActiveAdminUnitCantBeDeactivatedException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00209"
      End Get
    End Property
  End Class

  Public Class OccupationWithActiveGradeCantBeDeactivatedException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00210"
      End Get
    End Property
  End Class

  Public Class PasswordCantContainCapitalLetterException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00309"
      End Get
    End Property
  End Class

  Public Class UnMappedSignificantData
    Inherits Core.ExceptionsBase

    ''' <summary>
    ''' Both lists must be non-null, because ConcatenateSignificantData reads Count on each, so
    ''' Nothing raises NullReferenceException while the exception is being built. Two empty lists
    ''' produce an empty-string keyword.
    ''' </summary>
    Sub New(ByVal SiginificantAllowances As List(Of String), ByVal SiginificantDeductions As List(Of String))
      Dim SignificantData As String = ConcatenateSignificantData(SiginificantAllowances, SiginificantDeductions)
      ' All allowances and deductions travel as one keyword rather than one keyword per item.
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(SignificantData, True))
    End Sub

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00192"
      End Get
    End Property

    ''' <summary>
    ''' Joins each list with a separator of a space, that word's lexicon value and a comma, then
    ''' appends a fixed English suffix after the last item. With allowances {"Housing","Transport"},
    ''' deductions {"Loan"} and lexicon value L for Allowance, the allowance part is "Housing
    ''' L,Transport Allowance" and the result is "Housing L,Transport Allowance,Loan Deduction". A
    ''' one-item list has no separator, so {"Loan"} alone gives "Loan Deduction".
    ''' </summary>
    Private Function ConcatenateSignificantData(ByVal SiginificantAllowances As List(Of String), ByVal SiginificantDeductions As List(Of String)) As String
      Dim AllowancesString, DeductionsString, CommaString As String
      AllowancesString = String.Empty
      DeductionsString = String.Empty
      If SiginificantAllowances.Count > 0 Then
        ' A SystemLexicon is constructed only when the list has items, so an empty list skips it
        ' entirely.
        AllowancesString = String.Join(" " & New AnonymousTypes.SystemLexicon("Allowance").LexiconValue & ",", SiginificantAllowances) & " Allowance"
      End If
      If SiginificantDeductions.Count > 0 Then
        DeductionsString = String.Join(" " & New AnonymousTypes.SystemLexicon("Deduction").LexiconValue & ",", SiginificantDeductions) & " Deduction"
      End If
      ' The joining comma is added only when both parts exist, so a single non-empty list yields
      ' no leading or trailing comma. No space follows the comma.
      If SiginificantAllowances.Count > 0 AndAlso SiginificantDeductions.Count > 0 Then
        CommaString = ","
      Else
        CommaString = String.Empty
      End If
      Return AllowancesString & CommaString & DeductionsString
    End Function
  End Class

  Public Class PayrollCalculationException
    Inherits Core.ExceptionsBase

    Public Property MethodName As String
    Public Property ExceptionMessage As String
    ''' <summary>
    ''' Keeps the step name and failure text as properties, which Message joins, and also as two
    ''' keywords added in that order, both flagged False.
    ''' </summary>
    Public Sub New(ByVal MethodName As String, ByVal ExceptionMessage As String)
      Me.MethodName = MethodName
      Me.ExceptionMessage = ExceptionMessage
      Me.ExceptionKeyWords.Add(New Core.ExceptionKeyWord(MethodName, False))
      Me.ExceptionKeyWords.Add(New Core.ExceptionKeyWord(ExceptionMessage, False))
    End Sub

    ''' <summary>
    ''' The step and the failure's own message. Core.ExceptionsBase gives no message of its own
    ''' ("Exception of type ... was thrown"), so without this the failure's text reached no caller.
    ''' </summary>
    Public Overrides ReadOnly Property Message As String
      Get
        ' Read on every access, so reassigning MethodName or ExceptionMessage changes Message but
        ' not the keywords already added. "CalcTax" and "Division by zero" give "CalcTax: Division
        ' by zero". If both are Nothing, the & operator treats them as empty and the result is ":
        ' ".
        Return MethodName & ": " & ExceptionMessage
      End Get
    End Property

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00274"
      End Get
    End Property
  End Class

  Public Class TransactionInClosedMonthException
    Inherits ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00122"
      End Get
    End Property

  End Class

  Public Class TransactionOutsideEmployeeworkInterval
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00133"
      End Get
    End Property
  End Class

  Public Class PayrollMonthIsNotExist
    Inherits ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00179"
      End Get
    End Property
  End Class

  Public Class StartingMonthExistsException
    Inherits ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00109"
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Two argument-free voucher exceptions that differ only by type and code (I00314 and I00315), so
  ''' a handler can react to each separately.
  ''' </summary>
  Public Class CreateVoucherForClosedMonthException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00314"
      End Get
    End Property
  End Class

  Public Class CreateVoucherForUnCalculatedMonthException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00315"
      End Get
    End Property
  End Class

  Public Class TherearenotapprovedrecordsinthisperiodException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00114"
      End Get
    End Property
  End Class

  Public Class InvalidworkinghoursvalueException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00115"
      End Get
    End Property
  End Class

  Public Class ThereisAlreadyOvertimeRecordonthisDateException
    Inherits ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00116"
      End Get
    End Property
  End Class

  Public Class NoRecordsToPerformThisOperation
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00293"
      End Get
    End Property
  End Class

  Public Class UserCantPostOverTimeException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00319"
      End Get
    End Property
  End Class

  Public Class PostingAttendanceSheetInFutureMonthAllowedOnlyForTerminatedEmployeesException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00328"
      End Get
    End Property
  End Class

  Public Class EmployeeNotEntitledForTicketException
    Inherits Core.ExceptionsBase

    Public Property EmployeeNumber

    ''' <summary>
    ''' Takes the employee number and adds it as a keyword flagged False.
    ''' EmployeeIsNotEntitledForTicketsException further down takes no argument and returns a
    ''' different code.
    ''' </summary>
    Sub New(EmployeeNumber As String)
      Me.EmployeeNumber = EmployeeNumber
      Me.ExceptionKeyWords.Add(New Core.ExceptionKeyWord(EmployeeNumber, False))
    End Sub

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00311"
      End Get
    End Property
  End Class

  Public Class InvalidSalaryAdvanceRequestDateException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00312"
      End Get
    End Property
  End Class

  Public Class InvalidOverTimeRequestDateException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00320"
      End Get
    End Property
  End Class

  Public Class DependentTypeOrDependentRelationException
    Inherits ExceptionsBase


    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00147"
      End Get
    End Property
  End Class

  Public Class SchoolTypeAllowedforDependentsException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00148"
      End Get
    End Property
  End Class

  Public Class CurrentPropertyCantBeDeletedException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00243"
      End Get
    End Property
  End Class

  Public Class UnabletoMaptoInkindAllowancException
    Inherits ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00161"
      End Get
    End Property
  End Class

  Public Class UnabletoMaptoCashAllowancException
    Inherits ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00162"
      End Get
    End Property
  End Class

  Public Class ReportException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00313"
      End Get
    End Property
  End Class

  Public Class SalaryAdvanceAmountExceedRemainingSalaryException
    Inherits Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00134"
      End Get
    End Property
  End Class

  Public Class MaximumAllowAdvanceAmountException
    Inherits Core.ExceptionsBase

    Public Property Amount

    ''' <summary>
    ''' The amount passed in is kept on Amount and also handed to ExceptionKeyWord as a keyword, so
    ''' the figure travels with the error.
    ''' </summary>
    Sub New(ByVal Amount As Decimal)
      Me.Amount = Amount
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(Amount, False))
    End Sub

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00287"
      End Get
    End Property
  End Class

  Public Class InvalidParameterException
    Inherits Core.ExceptionsBase
    Public ParameterName As String
    ''' <summary>
    ''' This shape is repeated unchanged in the five swipe and timekeeping exceptions that follow:
    ''' store ParameterName in a public field and add it as a False-flagged keyword. Only ErrorNo
    ''' differs: I00261 here, and I00263 through I00267 there.
    ''' </summary>
    Sub New(ParameterName As String)
      Me.ParameterName = ParameterName
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(ParameterName, False))
    End Sub

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00261"
      End Get
    End Property
  End Class

  Public Class SwipeInDeniedException
    Inherits Core.ExceptionsBase

    Public ParameterName As String
    Sub New(ParameterName As String)
      Me.ParameterName = ParameterName
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(ParameterName, False))
    End Sub

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00263"
      End Get
    End Property
  End Class

  Public Class InvalidSwipeInDateException
    Inherits Core.ExceptionsBase

    Public ParameterName As String
    Sub New(ParameterName As String)
      Me.ParameterName = ParameterName
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(ParameterName, False))
    End Sub

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00264"
      End Get
    End Property
  End Class

  Public Class MultipeOpenedTKRecordsException
    Inherits Core.ExceptionsBase

    Public ParameterName As String
    Sub New(ParameterName As String)
      Me.ParameterName = ParameterName
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(ParameterName, False))
    End Sub

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00265"
      End Get
    End Property
  End Class

  Public Class DoubleSwipeException
    Inherits Core.ExceptionsBase

    Public ParameterName As String
    Sub New(ParameterName As String)
      Me.ParameterName = ParameterName
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(ParameterName, False))
    End Sub

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00266"
      End Get
    End Property
  End Class
  Public Class HaveLeaveException
    Inherits Core.ExceptionsBase

    Public ParameterName As String
    Sub New(ParameterName As String)
      Me.ParameterName = ParameterName
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(ParameterName, False))
    End Sub

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00267"
      End Get
    End Property
  End Class

  Public Class MulipleEmployeesWithSameTKNumberException
    Inherits Core.ExceptionsBase

    Public Property TKNumber
    ''' <summary>
    ''' The next three classes follow the same pattern but with a property instead of a field:
    ''' TKNumber here, and EmployeeNumber in NoInRecordException and SwipeOutDeniedException.
    ''' </summary>
    Sub New(TKNumber As String)
      Me.TKNumber = TKNumber
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(TKNumber, False))
    End Sub

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00268"
      End Get
    End Property
  End Class

  Public Class NoInRecordException
    Inherits Core.ExceptionsBase

    Public Property EmployeeNumber
    Sub New(EmployeeNumber As String)
      Me.EmployeeNumber = EmployeeNumber
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00269"
      End Get
    End Property
  End Class

  Public Class SwipeOutDeniedException
    Inherits Core.ExceptionsBase

    Public Property EmployeeNumber
    Sub New(EmployeeNumber As String)
      Me.EmployeeNumber = EmployeeNumber
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(EmployeeNumber, False))
    End Sub

    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00270"
      End Get
    End Property
  End Class

  Public Class LeaveKeyNotMappingException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00280"
      End Get
    End Property
  End Class

  Public Class CantDeleteServiceChargePointRule
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00159"
      End Get
    End Property
  End Class

  Public Class TotalServiceChargeExceedPayrollMonthServiceChargeAmountException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00304"
      End Get
    End Property
  End Class

  ''' <summary>
  ''' The shift and vacation exceptions from here on mostly take no arguments. Only the two
  ''' cross-reference checks carry a code, and they put it into Message rather than into
  ''' ExceptionKeyWords.
  ''' </summary>
  Public Class ShiftBreaksInFloatingShiftException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00042"
      End Get
    End Property
  End Class

  Public Class OffDaysCanNotBeTheSameException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00043"
      End Get
    End Property
  End Class

  Public Class ShiftCodeUsedInVacationTypesException
    Inherits ExceptionsBase
    Public VacationTypeCode As String
    ''' <summary>
    ''' Adds no keyword. The code supplied here reaches callers only through the Message override.
    ''' </summary>
    Public Sub New(pmVacationTypeCode As String)
      VacationTypeCode = pmVacationTypeCode
    End Sub
    Public Overrides ReadOnly Property Message As String
      Get
        ' Treats the inherited message as a composite format string and substitutes
        ' VacationTypeCode for {0}. If that text has no placeholder, the code is silently dropped.
        ' A placeholder numbered {1} or higher makes reading Message throw FormatException. A
        ' Nothing code formats as empty text.
        Return String.Format(MyBase.Message, VacationTypeCode)
      End Get
    End Property
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00044"
      End Get
    End Property
  End Class

  Public Class ShiftBreakOverlappingException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00068"
      End Get
    End Property
  End Class

  Public Class MaximumCountOrMaximumExemptionAmountMustBeDefinedException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00240"
      End Get
    End Property
  End Class

  Public Class DependantTypeOrDependantRelationMustBeDefinedException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00241"
      End Get
    End Property
  End Class

  Public Class RoomFullException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00056"
      End Get
    End Property
  End Class

  Public Class MaximumAdminUnitLevelLessThanMinimumAdminUnitLevel
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00009"
      End Get
    End Property
  End Class

  Public Class DeleteTicketAddedBySystemException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00100"
      End Get
    End Property
  End Class

  Public Class DeleteTicketPostedException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00101"
      End Get
    End Property
  End Class

  Public Class TicketDateInClosedMonthException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00121"
      End Get
    End Property
  End Class

  ''' <summary>
  ''' These four ticket sign-rule exceptions carry no values, so the offending count or cost is not
  ''' attached and their text cannot quote it.
  ''' </summary>
  Public Class CreditTicketMustHavePostiveTicketCountException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00123"
      End Get
    End Property
  End Class

  Public Class CreditTicketMustHavePostiveTicketCostException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00124"
      End Get
    End Property
  End Class

  Public Class DebitTicketMustHaveNegativeTicketCountException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00125"
      End Get
    End Property
  End Class

  Public Class DebitTicketMustHaveNegativeTicketCostException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00126"
      End Get
    End Property
  End Class

  Public Class TicketDateLessThanEmployeeStartDateException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00127"
      End Get
    End Property
  End Class

  Public Class TicketDateGreaterThanEmployeeTerminationDateException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00128"
      End Get
    End Property
  End Class

  Public Class TicketCurrentBalanceExceededException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00129"
      End Get
    End Property
  End Class

  Public Class EmployeeIsNotEntitledForTicketsException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00129"
      End Get
    End Property
  End Class

  Public Class TheirIsNoTicketCostForThisTicketClassAndTicketSector
    Inherits Core.ExceptionsBase
    Public Property TicketClass As String
    Public Property TicketSector As String
    ''' <summary>
    ''' Keeps class and sector on properties and adds them as keywords, class first and then sector,
    ''' both flagged False.
    ''' </summary>
    Sub New(TicketClass As String, TicketSector As String)
      Me.TicketClass = TicketClass
      Me.TicketSector = TicketSector
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(TicketClass, False))
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(TicketSector, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00197"
      End Get
    End Property
  End Class

  Public Class TicketCostUsedException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00213"
      End Get
    End Property
  End Class

  Public Class ExitDeviceIsAlreadyAssignedException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return ""
      End Get
    End Property
  End Class

  Public Class ThereIsAnotherInOutRecordReservedThisCodeException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00335"
      End Get
    End Property
  End Class

  Public Class SystemTimeKeepingInterfaceCantBeDeletedException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00336"
      End Get
    End Property
  End Class

  Public Class CantInsertSQLInterfaceException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00337"
      End Get
    End Property
  End Class

  Public Class TKInterfaceCanBeDefinedWithEmployeeNumberOrTKNumberException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00338"
      End Get
    End Property
  End Class

  Public Class InvalidCourseUnitParentLinkException
    Inherits Core.ExceptionsBase
    Public CourseName As String
    Public UnitName As String

    ''' <summary>
    ''' Stores both names only in fields; neither goes into ExceptionKeyWords.
    ''' </summary>
    Sub New(ByVal pmCourseName As String, ByVal pmUnitName As String)
      CourseName = pmCourseName
      UnitName = pmUnitName
    End Sub

    Public Overrides ReadOnly Property Message As String
      Get
        ' Course name fills {0} and unit name fills {1} of the inherited message. A template using
        ' {2} or beyond would make Message throw FormatException, and a template missing {1} would
        ' silently drop the unit name.
        Return String.Format(MyBase.Message, CourseName, UnitName)
      End Get
    End Property
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00331"
      End Get
    End Property
  End Class

  Public Class InvalidTotalCourseCostDetailsException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00334"
      End Get
    End Property
  End Class

  Public Class ParentTrainingSubjectCantBeChangedException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00330"
      End Get
    End Property
  End Class

  Public Class TheNewParentTrainingSubjectIsAlreadyChildForThisTrainingSubjectException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00329"
      End Get
    End Property
  End Class

  Public Class TrainingTragetSpecifiedForLastLevelUnitsOnly
    Inherits Core.ExceptionsBase
    Public UnitName As String
    ''' <summary>
    ''' The only class that formats its value into Message and also adds it as a keyword, flagged
    ''' True, so UnitName reaches callers both through {0} and through ExceptionKeyWords.
    ''' </summary>
    Sub New(ByVal UnitName As String)
      Me.UnitName = UnitName
      ExceptionKeyWords.Add(New Core.ExceptionKeyWord(UnitName, True))
    End Sub
    Public Overrides ReadOnly Property Message As String
      Get
        Return String.Format(MyBase.Message, UnitName)
      End Get
    End Property
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00339"
      End Get
    End Property
  End Class

  Public Class InvalidUnitOccupationLinkException
    Inherits Core.ExceptionsBase
    Public OccupationName As String
    Public UnitName As String
    ''' <summary>
    ''' Parameter order matches the format slots: occupation goes to {0} and unit to {1}, so
    ''' swapping the arguments swaps the names in the text.
    ''' </summary>
    Sub New(pmOccupationName As String, pmUnitName As String)
      OccupationName = pmOccupationName
      UnitName = pmUnitName
    End Sub
    Public Overrides ReadOnly Property Message As String
      Get
        Return String.Format(MyBase.Message, OccupationName, UnitName)
      End Get
    End Property
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00025"
      End Get
    End Property
  End Class

  Public Class InvalidUnitOccupationParentLinkException
    Inherits Core.ExceptionsBase
    Public OccupationName As String
    Public ParentOccupationName As String
    Sub New(pmOccupationName As String, pmParentOccupationName As String)
      OccupationName = pmOccupationName
      ParentOccupationName = pmParentOccupationName
    End Sub
    Public Overrides ReadOnly Property Message As String
      Get
        ' {0} receives the occupation and {1} its parent occupation. As with the other formatting
        ' classes, no keyword is added, so only Message exposes these names.
        Return String.Format(MyBase.Message, OccupationName, ParentOccupationName)
      End Get
    End Property
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00080"
      End Get
    End Property
  End Class

  ''' <summary>
  ''' The three sign-in failures that follow take no arguments and carry nothing about the user. A
  ''' handler tells them apart only by type or by ErrorNo (I00007, I00030, I00004).
  ''' </summary>
  Public Class InvalidUserException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00007"
      End Get
    End Property
  End Class

  Public Class InactiveUserException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00030"
      End Get
    End Property
  End Class

  Public Class BlockedUserException
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00004"
      End Get
    End Property
  End Class

  Public Class VacationSymbolUsedInShiftsException
    Inherits ExceptionsBase
    Public ShiftCode As String
    ''' <summary>
    ''' Follows the same pattern as ShiftCodeUsedInVacationTypesException in the reverse direction:
    ''' the shift code fills {0} of the inherited message, and no keyword is added.
    ''' </summary>
    Sub New(pmShiftCode As String)
      ShiftCode = pmShiftCode
    End Sub
    Public Overrides ReadOnly Property Message As String
      Get
        Return String.Format(MyBase.Message, ShiftCode)
      End Get
    End Property
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00045"
      End Get
    End Property
  End Class

  Public Class DuplicateVacationSymbolException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00141"
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Carries no details of which requests overlap, so callers receive only the type and code
  ''' I00069.
  ''' </summary>
  Public Class WFRequestOverlaps
    Inherits Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
      Get
        Return "I00069"
      End Get
    End Property
  End Class

End Namespace
