' Many payroll and personnel validation errors, each a subclass of Raldano.Core.ExceptionsBase and
' identified by the code its ErrorNo returns. Most carry no state and are simply created and
' thrown. A few take names in their constructor and add them as message keywords in argument
' order. One instead formats its message from stored bounds. EmployeeIsBlockedException chooses
' between two codes depending on whether an employee number was given.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
''' <summary>
''' Raised with the allowed minimum and maximum pay as text. It adds no keywords and instead merges
''' the bounds into its message through the Message override.
''' </summary>
Public Class SalaryNotInBudgetRangeException
    Inherits Raldano.Core.ExceptionsBase

    ''' <summary>
    ''' Public fields rather than properties; the Message override below reads them.
    ''' </summary>
    Public MinPay As String
    Public MaxPay As String
    Public Sub New(ByVal pmMinPay As String, ByVal pmMaxPay As String)
        MinPay = pmMinPay
        MaxPay = pmMaxPay
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            ' Puts MinPay into the base message's {0} and MaxPay into {1}; for example, "3000" and
            ' "9000" put both figures into the text. String.Format ignores extra arguments, so a
            ' base message without placeholders comes back unchanged.
            Return String.Format(MyBase.Message, MinPay, MaxPay)
        End Get
    End Property

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00051"
        End Get
    End Property
End Class

''' <summary>
''' Error I00008; takes no arguments and carries no keywords.
''' </summary>
Public Class DefaultExchangeRateIsNotDefinedException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00008"
        End Get
    End Property
End Class

''' <summary>
''' Error I00137; takes no arguments and carries no keywords.
''' </summary>
Public Class EmployeeAllowanceStartDateLessThanEmployeeStartDateException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00137"
        End Get
    End Property
End Class

''' <summary>
''' Error I00305, which names the date field at fault. The constructor keeps FieldName and adds it
''' as the only keyword, with the True flag.
''' </summary>
Public Class EmployeeAllowanceDateGreaterThanEmployeeTerminationDateException
    Inherits Raldano.Core.ExceptionsBase
    Public Property FieldName As String
    Public Sub New(FieldName As String)
        Me.FieldName = FieldName
        Me.ExceptionKeyWords.Add(New ExceptionKeyWord(FieldName, True))
    End Sub
    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00305"
        End Get
    End Property
End Class

''' <summary>
''' Error I00085, a bare subclass with no state, like the bank-transfer error after it.
''' </summary>
Public Class TotalTransferAmountLessThanCurrentBasicSalaryException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00085"
        End Get
    End Property
End Class

Public Class MoreThanOneBankTransferException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00086"
        End Get
    End Property
End Class

''' <summary>
''' Errors I00019 and I00058 differ only by code; neither takes arguments.
''' </summary>
Public Class EmployeeStartDateInPreviousPayrollMonthException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00019"
        End Get
    End Property
End Class

Public Class EmployeeStartDateInClosedMonthException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00058"
        End Get
    End Property
End Class

''' <summary>
''' The next four date-order errors (I00020, I00021, I00046 and I00047) carry no state and are told
''' apart only by their ErrorNo.
''' </summary>
Public Class CorporateStartDateGreaterThanEmployeeStartDateException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00020"
        End Get
    End Property
End Class

Public Class IndemnityStartDateGreaterThanEmployeeStartDateException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00021"
        End Get
    End Property
End Class

Public Class IndemnityStartDateLessThanOrEqualCorporateStartDateException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00046"
        End Get
    End Property
End Class

Public Class EmployeeBirthDateGreaterThanOrEqualEmployeeStartDateException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00047"
        End Get
    End Property
End Class

''' <summary>
''' Error I00052, naming both ends of a missing unit-occupation link. The constructor stores both
''' names and adds them as keywords, unit first and occupation second, each with the False flag.
''' </summary>
Public Class NoActiveUnitOccupationLinkException
    Inherits Raldano.Core.ExceptionsBase

    Public Property UnitName As String

    Public Property OccupationName As String
    Public Sub New(ByVal UnitName As String, ByVal OccupationName As String)
        Me.UnitName = UnitName
        Me.OccupationName = OccupationName
        Me.ExceptionKeyWords.Add(New ExceptionKeyWord(UnitName, False))
        Me.ExceptionKeyWords.Add(New ExceptionKeyWord(OccupationName, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00052"
        End Get
    End Property
End Class

''' <summary>
''' Same shape as the unit-occupation error, for I00105: the occupation name, then the grade name,
''' each added as a keyword with the False flag.
''' </summary>
Public Class NoActiveOccupationGradeLinkException
    Inherits Raldano.Core.ExceptionsBase

    Public Property OccupationName As String
    Public Property GradeName As String
    Public Sub New(ByVal OccupationName As String, ByVal GradeName As String)
        Me.OccupationName = OccupationName
        Me.GradeName = GradeName
        Me.ExceptionKeyWords.Add(New ExceptionKeyWord(OccupationName, False))
        Me.ExceptionKeyWords.Add(New ExceptionKeyWord(GradeName, False))
    End Sub

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00105"
        End Get
    End Property
End Class

''' <summary>
''' Errors I00055, I00056 and I00083 take no arguments and add no keywords.
''' </summary>
Public Class EmployeeHasPayrollInCurrentMonthException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00055"
        End Get
    End Property
End Class

Public Class EmployeeNumberCanNotBeUsedAsTKNumberException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00056"
        End Get
    End Property
End Class

Public Class EmployeeNotExistsException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00083"
        End Get
    End Property
End Class

''' <summary>
''' Carries an optional employee number, which also decides the code that ErrorNo returns.
''' </summary>
Public Class EmployeeIsBlockedException
    Inherits Raldano.Core.ExceptionsBase
    Public Property TheEmployeeNumber As String

    ''' <summary>
    ''' Leaves TheEmployeeNumber unset and adds no keyword, so ErrorNo gives I00130.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Stores the number and adds it as the only keyword; ErrorNo then gives I00253 unless the
    ''' number is blank.
    ''' </summary>
    Public Sub New(ByVal EmployeeNumber As String)
        Me.TheEmployeeNumber = EmployeeNumber
        Me.ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub


    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            ' Blank means null, empty or whitespace: New("  ") still adds a keyword, but ErrorNo
            ' returns I00130.
            If String.IsNullOrWhiteSpace(TheEmployeeNumber) Then Return "I00130"
            Return "I00253"
        End Get
    End Property
End Class

''' <summary>
''' Error I00136; no arguments and no keywords.
''' </summary>
Public Class EmployeeHasClosedMonthlyPayroll
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00136"
        End Get
    End Property
End Class

''' <summary>
''' Errors I00195 and I00196 are bare subclasses with no state.
''' </summary>
Public Class CurrenctBasicSalaryMustBeEqualToStartBasicSalaryException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00195"
        End Get
    End Property
End Class

Public Class EmployeeAdminUnitIsLessThanMinimumAdminUnitLevel
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00196"
        End Get
    End Property
End Class

Public Class UserCantAddSalary
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return ""
        End Get
    End Property
End Class

''' <summary>
''' Error I00283; takes no arguments.
''' </summary>
Public Class InvalidNumberOfCharctersException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00283"
        End Get
    End Property
End Class

''' <summary>
''' Errors I00288 and I00332 carry no state; only their codes differ.
''' </summary>
Public Class ChangeEmployeeCurrenctBasicSalaryByEmployeeMovementException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00288"
        End Get
    End Property
End Class

Public Class RecruitedEmployeeCantBeModifiedException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00332"
        End Get
    End Property
End Class

''' <summary>
''' Error I00104; takes no arguments and adds no keywords.
''' </summary>
Public Class MovementStartDateShouldbeGreaterthanLastMovementStartDateException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00104"
        End Get
    End Property
End Class

''' <summary>
''' Errors I00246, I00118 and I00247, for increase and movement start dates, are bare subclasses
''' with no state.
''' </summary>
Public Class IncreaseStartDateforNewEmployeesShouldbeInNextPayrollMonthsException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00246"
        End Get
    End Property
End Class

Public Class MovementStartDateOutsideEmployeeWorkIntervalException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00118"
        End Get
    End Property
End Class

Public Class IncreaseStartDateMustbeWithinSystemPayrollMonthsException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00247"
        End Get
    End Property
End Class

''' <summary>
''' Error I00119, with an optional entity name and field name.
''' </summary>
Public Class ThereisNoChangesException
    Inherits Raldano.Core.ExceptionsBase
    Public Property EntityName As String
    Public Property EntityFieldName As String
    ''' <summary>
    ''' Adds no keywords; EntityName and EntityFieldName stay Nothing.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal EntityName As String, ByVal EntityFieldName As String)
        Me.EntityName = EntityName
        Me.EntityFieldName = EntityFieldName
        ' The entity name is added with the True flag, then the field name through the
        ' one-argument ExceptionKeyWord constructor, in that order.
        Me.ExceptionKeyWords.Add(New ExceptionKeyWord(EntityName, True))
        Me.ExceptionKeyWords.Add(New ExceptionKeyWord(EntityFieldName))
    End Sub

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00119"
        End Get
    End Property
End Class

''' <summary>
''' Error I00112; takes no arguments.
''' </summary>
Public Class IncreaseOldBasicSalaryMustBeSameAsLastIncreaseNewBasicSalaryException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00112"
        End Get
    End Property
End Class

''' <summary>
''' Errors I00248 and I00111 carry no state, as does I00201 after them.
''' </summary>
Public Class OnlyLastMovementCanBeUpdatedException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00248"
        End Get
    End Property
End Class

Public Class OnlyLastUnpostedMovementCanBeDeletedException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00111"
        End Get
    End Property
End Class

Public Class CantInsertOrUpdateMovementForNewEmployeeException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00201"
        End Get
    End Property
End Class

''' <summary>
''' Error I00120; takes no arguments.
''' </summary>
Public Class MovementStartDateInPostedMonthException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00120"
        End Get
    End Property
End Class

''' <summary>
''' The errors requiring an old value to match the last movement (I00087, I00251 and I00093) have no
''' state; only their codes differ.
''' </summary>
Public Class OldUnitMustBeSameAsLastMovementNewUnitException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00087"
        End Get
    End Property
End Class

''' <summary>
''' Error I00291; no arguments and no keywords.
''' </summary>
Public Class DuplicateMovementDateException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00291"
        End Get
    End Property

End Class

''' <summary>
''' Error I00057; no state.
''' </summary>
Public Class TKNumberAlreadyExistsException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00057"
        End Get
    End Property
End Class

''' <summary>
''' Error I00333; no state.
''' </summary>
Public Class CurrentEmployeeDoesntHasClosedMonthException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00333"
        End Get
    End Property
End Class

Public Class OldGradeMustBeSameAsLastMovementNewGradeException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00251"
        End Get
    End Property
End Class

Public Class OldOccupationMustBeSameAsLastMovementNewOccupationException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00093"
        End Get
    End Property
End Class

''' <summary>
''' Error I00304; no arguments and no keywords.
''' </summary>
Public Class TotalServiceChargeExceedPayrollMonthServiceChargeAmountException
    Inherits Raldano.Core.ExceptionsBase

    Public Overrides ReadOnly Property ErrorNo() As String
        Get
            Return "I00304"
        End Get
    End Property
End Class
End Namespace
