' Defines the module's domain exception types, each deriving from ExceptionsBase and overriding
' ErrorNo to return a fixed code string. Classes whose constructors take a parameter store it in a
' property and then add it to the inherited ExceptionKeyWords collection, in the order the
' constructor lists them. EmployeeBaseException differs from the rest: it wraps another exception
' with an employee number and name. It takes its ErrorNo and Message from the wrapped exception
' and builds a bracketed employee prefix for the message. Nothing here throws on its own; callers
' construct and raise these types.
Imports Raldano.Core
Namespace Bayan.Entities.Extensions
''' <summary>
''' Parameterless exception; the error code is its only content, so the base parameterless
''' constructor runs implicitly.
''' </summary>
Public Class TimeKeepingIsBlockedException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00206"
        End Get
    End Property
End Class
''' <summary>
''' The user-related exceptions that follow all keep the supplied user name twice: as a property for
''' code that catches the exception, and as an exception keyword.
''' </summary>
Public Class UserCantBlockHumanResources
    Inherits ExceptionsBase
    Public Property UserName() As String
    Public Sub New(ByVal UserName As String)
        MyBase.New()
        Me.UserName = UserName
        ' Registers the user name as the single keyword; the False argument is passed the same way
        ' in every keyword added in this file except the one in MovementTypeMustBeUsedException.
        ExceptionKeyWords.Add(New ExceptionKeyWord(UserName, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00257"
        End Get
    End Property
End Class
Public Class UserCantBlockTimeKeeping
    Inherits ExceptionsBase
    Public Property UserName() As String
    Public Sub New(ByVal UserName As String)
        MyBase.New()
        Me.UserName = UserName
        ExceptionKeyWords.Add(New ExceptionKeyWord(UserName, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00258"
        End Get
    End Property
End Class
Public Class UserCantReleaseHumanResources
    Inherits ExceptionsBase
    Public Property UserName() As String
    Public Sub New(ByVal UserName As String)
        MyBase.New()
        Me.UserName = UserName
        ExceptionKeyWords.Add(New ExceptionKeyWord(UserName, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00259"
        End Get
    End Property
End Class
Public Class UserCantReleaseTimeKeeping
    Inherits ExceptionsBase
    Public Property UserName() As String
    Public Sub New(ByVal UserName As String)
        MyBase.New()
        Me.UserName = UserName
        ExceptionKeyWords.Add(New ExceptionKeyWord(UserName, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00260"
        End Get
    End Property
End Class
''' <summary>
''' Wraps an arbitrary exception with the employee it concerns, so a failure inside per-employee
''' processing can be reported with that employee's identity prepended.
''' </summary>
Public Class EmployeeBaseException
    Inherits ExceptionsBase
    Public Property EmployeeNumber As String
    Public Property EmployeeName As String
    ''' <summary>
    ''' The wrapped exception; ErrorNo and Message both branch on whether it is itself an
    ''' ExceptionsBase.
    ''' </summary>
    Public Property Exception As System.Exception
    ''' <summary>
    ''' No MyBase.New call appears, so the base parameterless constructor runs implicitly, and no
    ''' keywords are registered for the employee fields.
    ''' </summary>
    Public Sub New(Ex As System.Exception, EmployeeNumber As String, EmployeeName As String)
        Me.EmployeeNumber = EmployeeNumber
        Me.EmployeeName = EmployeeName
        Me.Exception = Ex
    End Sub
    ''' <summary>
    ''' Forwards the inner exception's code, so a wrapped domain exception keeps its original error
    ''' number through the wrapper.
    ''' </summary>
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            ' The TypeOf test already guarantees the cast; the TryCast plus the IsNot Nothing
            ' check only guards the same condition twice.
            If TypeOf Exception Is ExceptionsBase Then
                Dim E As ExceptionsBase = TryCast(Exception, ExceptionsBase)
                If E IsNot Nothing Then
                    Return E.ErrorNo
                End If
            End If
            ' Reached when the inner exception is not an ExceptionsBase (for example a plain
            ' System.Exception), giving an empty code.
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Chooses where the text comes from. A wrapped domain exception uses the base-class Message of
    ''' this wrapper, whose ErrorNo now forwards the inner code. Any other exception reports its own
    ''' Message unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property Message As String
        Get
            ' For domain exceptions the base implementation is used rather than the inner object's
            ' Message.
            If TypeOf Exception Is ExceptionsBase Then
                Return MyBase.Message
            End If
            ' Non-domain exceptions carry their own text, so it is passed through directly.
            Return Exception.Message
        End Get
    End Property
    ''' <summary>
    ''' Replaces the base prefix with the employee prefix whenever one can be built, and otherwise
    ''' leaves the base behaviour untouched.
    ''' </summary>
    Public Overrides Function MessagePrefix() As String
        Dim Message As String = GetPrefixText()
        ' An empty result from GetPrefixText means both employee fields were empty or Nothing.
        If Not String.IsNullOrEmpty(Message) Then
            Return Message
        End If
        ' Fallback used when neither EmployeeNumber nor EmployeeName has text.
        Return MyBase.MessagePrefix()
    End Function
    ''' <summary>
    ''' Builds "[number|name]: " from whichever fields are present. With number "E7" and name "N"
    ''' the result is "[E7|N]: ". With only the name it is "[N]: ", with only the number "[E7]: ".
    ''' With both empty or Nothing it returns that empty value unchanged.
    ''' </summary>
    Private Function GetPrefixText() As String
        ' Starts from the number, which may be Nothing; IsNullOrEmpty below treats Nothing and ""
        ' alike.
        Dim Message As String = EmployeeNumber
        If Not String.IsNullOrEmpty(EmployeeName) Then
            ' Without a number the name stands alone, so no leading pipe is produced.
            If String.IsNullOrEmpty(Message) Then
                Message = EmployeeName
            Else
                ' Both fields are present, so they are joined with a pipe, number first.
                Message += "|" + EmployeeName
            End If
        End If
        ' Brackets and the trailing colon-space are added only when there is text, so an empty
        ' prefix stays empty and triggers the fallback in MessagePrefix.
        If Not String.IsNullOrEmpty(Message) Then
            Message = "[" + Message + "]: "
        End If
        Return Message
    End Function
End Class

''' <summary>
''' The exemption, income-tax and service-year exceptions below carry no data; the type and its code
''' are the whole payload.
''' </summary>
Public Class ExemptionAmountValueMustBeGreaterThanZeroException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00221"
        End Get
    End Property
End Class
Public Class ExemptionPercentValueMustBeGreaterThanZeroException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00222"
        End Get
    End Property
End Class
''' <summary>
''' Codes I00223 to I00226 form a set of four mutually exclusive checks on whether a family
''' exemption has an allowance code, paired with which amount field it must or must not carry.
''' </summary>
Public Class IncomeTaxFamilyExemptionWithAllowanceCodeMustHaveMaximumExemptionAmountException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00223"
        End Get
    End Property
End Class
Public Class IncomeTaxFamilyExemptionWithAllowanceCodeCantHaveExemptionAmountException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00224"
        End Get
    End Property
End Class
Public Class IncomeTaxFamilyExemptionWithoutAllowanceCodeCantHaveMaximumExemptionAmountException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00225"
        End Get
    End Property
End Class
Public Class IncomeTaxFamilyExemptionWithoutAllowanceCodeMustHaveExemptionAmountException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00226"
        End Get
    End Property
End Class
''' <summary>
''' Its code, I00235, falls outside the consecutive I00221 to I00226 run used by the neighbouring
''' exemption exceptions.
''' </summary>
Public Class IncometaxExemptionWithAllowanceCodeMustDefinedDependantTypeOrDependantRelation
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00235"
        End Get
    End Property
End Class
''' <summary>
''' I00155 and I00156 pair up: one for a rule's service year not exceeding the previous rule, one
''' for it not being below the next.
''' </summary>
Public Class ServiceYearShouldbeGreaterThanPreviousRuleException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00155"
        End Get
    End Property
End Class
Public Class ServiceYearShouldbeLessThanNextRuleException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00156"
        End Get
    End Property
End Class
Public Class InvalidRequestCancellation
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00038"
        End Get
    End Property
End Class
''' <summary>
''' This class and the next three all return I00215, so code that keys on ErrorNo alone cannot tell
''' them apart; distinguish them by type.
''' </summary>
Public Class LoanInstallmentInClosedMonthException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00215"
        End Get
    End Property
End Class
''' <summary>
''' Same code as LoanInstallmentInClosedMonthException even though the name restricts it to the
''' first installment.
''' </summary>
Public Class LoanFirstInstallmentInClosedMonthException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00215"
        End Get
    End Property
End Class
Public Class LoanInstallmentPaidAmountModificationException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00215"
        End Get
    End Property
End Class
Public Class EmptyInstallmentsException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00215"
        End Get
    End Property
End Class
''' <summary>
''' Unlike the four preceding loan exceptions, this one has its own code, I00216.
''' </summary>
Public Class LoanDeletmentWithPayedPlacement
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00216"
        End Get
    End Property
End Class
Public Class LoanInstallmentOverlapException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00217"
        End Get
    End Property
End Class
Public Class InstallmentPayrollMonthLessThanEmployeeStartDateException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00292"
        End Get
    End Property
End Class
Public Class LoanAmountExceedMaximumLoanAmountException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00294"
        End Get
    End Property
End Class
Public Class InstallmentAmountExceedCurrentBasicSalaryException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00297"
        End Get
    End Property
End Class
Public Class MonthlyInstallmentAmountExceedCurrentBasicSalaryException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00298"
        End Get
    End Property
End Class
Public Class CancelledAmountGreaterThanPaidAmountException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00321"
        End Get
    End Property
End Class
Public Class ThereIsNoCashPaymentInCurrentMonthException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00322"
        End Get
    End Property
End Class
Public Class OnlyCashPaymentCanbeDeletedException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00323"
        End Get
    End Property
End Class
''' <summary>
''' The two month-days-mode exceptions here use consecutive codes I00157 and I00158, and the
''' cutoff-days one that follows uses I00160.
''' </summary>
Public Class AccruedVacationOnOffDayOnlyforWorkingDaysMonthDaysModeException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00157"
        End Get
    End Property
End Class
Public Class AdjustForSalaryOverpaymentOnlyforWorkingDaysMonthDaysModeException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00158"
        End Get
    End Property
End Class
''' <summary>
''' The payroll-month exceptions after this one take codes I00227 to I00231 in declaration order.
''' </summary>
Public Class EmployeeVacationsViolatingCutoffDaysException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00160"
        End Get
    End Property
End Class
Public Class PayrollMonthNotCalculatedException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00227"
        End Get
    End Property
End Class
Public Class PayrollMonthMustReCreateVouchersException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00228"
        End Get
    End Property
End Class
Public Class PayrollMonthHaveUnpostedWorkFlowRequestsException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00229"
        End Get
    End Property
End Class
Public Class UnitHeadTerminatedEmployeesException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00230"
        End Get
    End Property
End Class
''' <summary>
''' Carries the voucher type that still needs creating, both as a property and as the only keyword.
''' </summary>
Public Class VouchersMustBeCreatedException
    Inherits ExceptionsBase
    Public Property VouchType() As String
    Public Sub New(ByVal VouchType As String)
        MyBase.New()
        Me.VouchType = VouchType
        ' Exposes the voucher type to message formatting through the keyword collection inherited
        ' from ExceptionsBase.
        ExceptionKeyWords.Add(New ExceptionKeyWord(VouchType, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00231"
        End Get
    End Property
End Class
Public Class EmployeePaymentDurationMustBeMonthlyException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00175"
        End Get
    End Property
End Class
Public Class PaidDaysMustBeLessThanAccruedDays
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00176"
        End Get
    End Property
End Class
''' <summary>
''' Unlike the user exceptions above, these value exceptions do not call MyBase.New explicitly; the
''' base parameterless constructor still runs implicitly before the body.
''' </summary>
Public Class InvalidAmountValue
    Inherits ExceptionsBase
    Public Sub New(ByVal Value As String)
        ' The string argument is stored in an Object-typed property, so readers receive it as
        ' Object and must convert it back.
        Me.Value = Value

        '***Setting Exception Key Words***
        ExceptionKeyWords.Add(New ExceptionKeyWord(Value, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00177"
        End Get
    End Property
    ''' <summary>
    ''' Auto-implemented property declared after the constructor; VB auto-properties are usable from
    ''' the constructor regardless of their position.
    ''' </summary>
    Public Property Value() As Object
End Class
Public Class InvalidPayRateValue
    Inherits ExceptionsBase
    Public Sub New(ByVal Value As String)
        Me.Value = Value

        '***Setting Exception Key Words***
        ExceptionKeyWords.Add(New ExceptionKeyWord(Value, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00178"
        End Get
    End Property
    Public Property Value() As Object
End Class
Public Class EmployeePaymentDurationMustBeDailyException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00164"
        End Get
    End Property
End Class
Public Class ChangingDailyRateInCasualSheetIsNotAllowException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00165"
        End Get
    End Property
End Class
''' <summary>
''' Takes two keywords, value then employee number, so anything reading ExceptionKeyWords by
''' position sees the value first.
''' </summary>
Public Class InvalidMonthlyBasicSalaryValueException
    Inherits ExceptionsBase
    Public Sub New(ByVal Value As String, ByVal EmployeeNumber As String)
        Me.Value = Value
        Me.EmployeeNumber = EmployeeNumber

        '***Setting Exception Key Words***
        ExceptionKeyWords.Add(New ExceptionKeyWord(Value, False))
        ' Second keyword; swapping these two Add calls would swap their positions in the
        ' collection.
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00166"
        End Get
    End Property
    Public Property Value() As Object
    Public Property EmployeeNumber() As Object
End Class
Public Class InvalidServiceChargeAmountValueException
    Inherits ExceptionsBase
    Public Sub New(ByVal Value As String, ByVal EmployeeNumber As String)
        Me.Value = Value
        Me.EmployeeNumber = EmployeeNumber

        '***Setting Exception Key Words***
        ExceptionKeyWords.Add(New ExceptionKeyWord(Value, False))
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00167"
        End Get
    End Property
    Public Property Value() As Object
    Public Property EmployeeNumber() As Object
End Class
''' <summary>
''' Only the employee is recorded; the offending value is implied by the type, which covers a zero
''' or negative salary.
''' </summary>
Public Class MonthlyBasicSalaryValueMustBeGreaterThan0Exception
    Inherits ExceptionsBase
    Public Sub New(ByVal EmployeeNumber As String)
        Me.EmployeeNumber = EmployeeNumber

        '***Setting Exception Key Words***
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00168"
        End Get
    End Property
    Public Property EmployeeNumber() As Object
End Class
Public Class EmployeePaymentDurationMustBeHourlyException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00169"
        End Get
    End Property
End Class
''' <summary>
''' Same shape as the salary exceptions above, except EmployeeNumber is typed String here rather
''' than Object.
''' </summary>
Public Class InvalidRegularPayValueException
    Inherits ExceptionsBase
    Public Sub New(ByVal Value As String, ByVal EmployeeNumber As String)
        Me.Value = Value
        Me.EmployeeNumber = EmployeeNumber

        '***Setting Exception Key Words***
        ExceptionKeyWords.Add(New ExceptionKeyWord(Value, False))
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00170"
        End Get
    End Property
    Public Property Value() As Object
    ''' <summary>
    ''' String-typed here, while the equivalent property on the salary, service-charge and
    ''' total-pay-greater-than-zero exceptions is Object.
    ''' </summary>
    Public Property EmployeeNumber As String
End Class
Public Class InvalidTotalPayValueException
    Inherits ExceptionsBase
    Public Sub New(ByVal Value As String, ByVal EmployeeNumber As String)
        Me.Value = Value
        Me.EmployeeNumber = EmployeeNumber

        '***Setting Exception Key Words***
        ExceptionKeyWords.Add(New ExceptionKeyWord(Value, False))
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00171"
        End Get
    End Property
    Public Property Value() As Object
    Public Property EmployeeNumber As String
End Class
Public Class InvalidExtraPayValueException
    Inherits ExceptionsBase
    Public Sub New(ByVal Value As String, ByVal EmployeeNumber As String)
        Me.Value = Value
        Me.EmployeeNumber = EmployeeNumber

        '***Setting Exception Key Words***
        ExceptionKeyWords.Add(New ExceptionKeyWord(Value, False))
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00172"
        End Get
    End Property
    Public Property Value() As Object
    Public Property EmployeeNumber As String
End Class
Public Class TotalPayValueMustBeGreaterThan0Exception
    Inherits ExceptionsBase
    Public Sub New(ByVal EmployeeNumber As String)
        Me.EmployeeNumber = EmployeeNumber

        '***Setting Exception Key Words***
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00173"
        End Get
    End Property
    Public Property EmployeeNumber() As Object
End Class
Public Class ChangingHourlyRateInLaborheetIsNotAllowException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00174"
        End Get
    End Property
End Class
''' <summary>
''' Records which allowance triggers the deletion; this class and Monthlysheetsrecordswillbedeleted
''' share the same shape and differ only in code (I00299 versus I00300).
''' </summary>
Public Class Employeeprofilerecordswillbedeleted
    Inherits ExceptionsBase
    Public Property AllowanceName() As Object
    Public Sub New(ByVal AllowanceName As String)
        Me.AllowanceName = AllowanceName

        '***Setting Exception Key Words***
        ExceptionKeyWords.Add(New ExceptionKeyWord(AllowanceName, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00299"
        End Get
    End Property
End Class
Public Class Monthlysheetsrecordswillbedeleted
    Inherits ExceptionsBase
    Public Property AllowanceName() As Object
    Public Sub New(ByVal AllowanceName As String)
        Me.AllowanceName = AllowanceName

        '***Setting Exception Key Words***
        ExceptionKeyWords.Add(New ExceptionKeyWord(AllowanceName, False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00300"
        End Get
    End Property
End Class
''' <summary>
''' Records the movement type name both as a property and as a keyword.
''' </summary>
Public Class MovementTypeMustBeUsedException
    Inherits ExceptionsBase
    Public Property MovementTypeName() As String
    Public Sub New(ByVal MovementTypeName As String)
        MyBase.New()
        Me.MovementTypeName = MovementTypeName
        ' Uses the single-argument ExceptionKeyWord constructor, the only keyword in this file
        ' created without the explicit False argument.
        ExceptionKeyWords.Add(New ExceptionKeyWord(MovementTypeName))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00163"
        End Get
    End Property
End Class
End Namespace
