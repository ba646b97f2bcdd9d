' Declares the exception types that validation code throws for salary ranges, termination and
' start dates, password rules, logins, allowances, employee movements and similar checks. Each
' class derives from ExceptionsBase and overrides ErrorNo to give a fixed message code.
' EmployeeIsBlockedException is the only class whose code depends on its state. Classes that need
' values in their text supply them in one of two ways: some keep public fields and override
' Message to run String.Format over the inherited message, and others add each value to the
' inherited ExceptionKeyWords collection in the constructor and leave Message as inherited.
Imports Raldano.Core

Namespace Daltedex.Entities.Extensions
    ''' <summary>
    ''' Holds the two bounds of a pay range as strings, so the thrower decides how the numbers look,
    ''' for example with separators or a currency symbol, before they reach the message.
    ''' </summary>
    Public Class SalaryNotInBudgetRangeException
        Inherits Raldano.Core.ExceptionsBase

        ''' <summary>
        ''' Public mutable fields are read on every access to Message, so assigning MinPay or MaxPay
        ''' after construction changes the text that is produced later.
        ''' </summary>
        Public MinPay As String
        Public MaxPay As String
        Public Sub New(ByVal pmMinPay As String, ByVal pmMaxPay As String)
            MinPay = pmMinPay
            MaxPay = pmMaxPay
        End Sub

        ''' <summary>
        ''' The inherited message is used as a composite format template, with MinPay filling {0}
        ''' and MaxPay filling {1}. For example, a template "Pay must be between {0} and {1}" with
        ''' "500" and "900" yields "Pay must be between 500 and 900". A template that refers to {2}
        ''' or higher makes String.Format throw FormatException, because only two arguments are
        ''' passed.
        ''' </summary>
        Public Overrides ReadOnly Property Message() As String
            Get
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
    ''' Carries no data and does not override Message, so the ErrorNo code is the only thing that
    ''' separates it from the other range errors.
    ''' </summary>
    Public Class MaxPayLessThanMinPay
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00074"
            End Get
        End Property
    End Class


    ''' <summary>
    ''' This class and most that follow have no fields or constructor. A caller can therefore tell
    ''' them apart only by type or by the fixed code that ErrorNo returns.
    ''' </summary>
    Public Class TransactionsNotAllowedforClosedYearException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00117"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' This termination-date exception and the next two each return their own code, so a caller can
    ''' report which of the related termination checks failed.
    ''' </summary>
    Public Class EmployeeTerminationDateInPreviousPayrollMonthException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00054"
            End Get
        End Property
    End Class

    Public Class EmployeeTerminationDateInClosedMonthException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00059"
            End Get
        End Property
    End Class

    Public Class TerminationDateAndTerminationCalculationInSameMonthException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00060"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Unlike the Message-formatting classes above, this one passes its value through the inherited
    ''' ExceptionKeyWords collection and leaves Message alone.
    ''' </summary>
    Public Class EmployeeHasTransactionsAfterTerminationDateException
        Inherits Raldano.Core.ExceptionsBase
        Public InvalidTransactionTypes As String
        ''' <summary>
        ''' The constructor both stores the value and registers it as a keyword. The two then hold
        ''' the same string only at construction: reassigning the public field later does not change
        ''' the keyword entry that was already added.
        ''' </summary>
        Public Sub New(ByVal pmInvalidTransactionTypes As String)
            InvalidTransactionTypes = pmInvalidTransactionTypes
            ' The keyword is created with True as its second argument. Several later classes pass
            ' False or use the one-argument overload, so the value chosen here must match what the
            ' message for this code expects.
            Me.ExceptionKeyWords.Add(New Raldano.Core.ExceptionKeyWord(pmInvalidTransactionTypes, True))
        End Sub

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00061"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The pair "already terminated" and "already current" (next class) have separate codes, so a
    ''' status-change check can tell the caller which state blocked it.
    ''' </summary>
    Public Class EmployeeAlreadyTerminatedException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00063"
            End Get
        End Property
    End Class

    Public Class EmployeeAlreadyCurrentException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00064"
            End Get
        End Property
    End Class
    ''' <summary>
    ''' This is the first of three date-ordering checks on termination: against suspension, against
    ''' the termination calculation, and against the employee start date. Each has a distinct code.
    ''' </summary>
    Public Class TerminationDateMustBeGreaterThanOrEqualSuspensionDateException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00303"
            End Get
        End Property
    End Class
    Public Class TerminationCalculationDateMustBeGreaterThanTerminationDateException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00317"
            End Get
        End Property
    End Class
    Public Class TerminationDateMustBeGreaterThanEmployeeStartDateException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00318"
            End Get
        End Property
    End Class
    ''' <summary>
    ''' This class inherits the imported ExceptionsBase by its short name, while its neighbours
    ''' spell out Raldano.Core.ExceptionsBase. The two spellings are interchangeable here only while
    ''' the short name resolves to the same type.
    ''' </summary>
    Public Class MaximumSSSalaryLessThanMinimumSSSalary
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00010"
            End Get
        End Property
    End Class
    ''' <summary>
    ''' This class has no payload: it does not record the seat limit or the nominated count, so any
    ''' numbers in its message have to come from the inherited text.
    ''' </summary>
    Public Class MaximumSeatsLessThanNominatdEmloyeeException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00340"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The two exchange-rate exceptions (this one and the next) carry no currency or rate, so only
    ''' the code tells them apart.
    ''' </summary>
    Public Class LocalCurrencyExchangeRateException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00041"
            End Get
        End Property
    End Class

    Public Class DefaultExchangeRateIsNotDefinedException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00008"
            End Get
        End Property
    End Class
    ''' <summary>
    ''' ReportName is an auto property, and the constructor adds a keyword from the property after
    ''' assigning it, so the keyword gets the same value as the argument. Changing ReportName
    ''' afterwards does not change that keyword.
    ''' </summary>
    Public Class CustomReportDoseNotSupportCoumputedFieldsException
        Inherits Raldano.Core.ExceptionsBase
        Public Property ReportName As String
        Public Sub New(pmReportName As String)
            ReportName = pmReportName
            Me.ExceptionKeyWords.Add(New ExceptionKeyWord(ReportName, True))
        End Sub
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00325"
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Follows the same pattern as the report-name exception above. The index is taken as a string,
    ''' so the caller formats it, and it goes into the keywords with True as the second argument.
    ''' </summary>
    Public Class CustomReportIndexDoseNotExistException
        Inherits Raldano.Core.ExceptionsBase
        Public Property ReportIndex As String
        Public Sub New(pmReportIndex As String)
            ReportIndex = pmReportIndex
            Me.ExceptionKeyWords.Add(New ExceptionKeyWord(ReportIndex, True))
        End Sub
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00326"
            End Get
        End Property
    End Class
    ''' <summary>
    ''' This is a parameterless schema error with its own code. It records nothing about which table
    ''' or column failed.
    ''' </summary>
    Public Class InvalidDBSchemaException
        Inherits ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00001"
            End Get
        End Property
    End Class

    Public Class EmployeeAllowanceChangeThroughProfileException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00081"
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Like the other allowance checks around it, this one compares dates and carries no dates
    ''' itself.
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
    ''' This is the only allowance exception that records which field was out of range. The field
    ''' name becomes a keyword, so one class covers several date fields.
    ''' </summary>
    Public Class EmployeeAllowanceDateGreaterThanEmployeeTerminationDateException
        Inherits Raldano.Core.ExceptionsBase
        Public Property FieldName As String
        ''' <summary>
        ''' The parameter has the same name as the property. Because Visual Basic ignores case, a
        ''' bare "FieldName = FieldName" would assign the parameter to itself, so the Me qualifier
        ''' is what actually sets the property.
        ''' </summary>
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
    ''' This class and the next come from bank-transfer checks. Neither records the amounts or the
    ''' number of transfers involved.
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
    ''' A run of password checks starts here. Each rule gets its own type, so a password policy
    ''' check can throw the first rule it finds broken and the caller can still tell which one it
    ''' was.
    ''' </summary>
    Public Class InvalidPasswordException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00018"
            End Get
        End Property
    End Class

    Public Class PasswordExpiredException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00005"
            End Get
        End Property
    End Class

    'I00031   msgI00031   Password expires in {0} days.But it is possible to change the password.  
    Public Class PasswordExpiresSoonException
        Inherits Raldano.Core.ExceptionsBase
        ''' <summary>
        ''' The day count is an Integer and is not added to ExceptionKeyWords. It reaches the text
        ''' only through the Message override below.
        ''' </summary>
        Public ExpiryDays As Integer
        Public Sub New(ByVal pmExpiryDays As Integer)
            ExpiryDays = pmExpiryDays
        End Sub
        ''' <summary>
        ''' The count is converted with ToString before formatting, so {0} in the inherited template
        ''' receives a string form of the number. For example, 7 becomes "7".
        ''' </summary>
        Public Overrides ReadOnly Property Message As String
            Get
                Return String.Format(MyBase.Message, ExpiryDays.ToString)
            End Get
        End Property
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00031"
            End Get
        End Property
    End Class

    'I00032   MsgI00032   Password length should be at least {0} characters.  
    Public Class PasswordLengthLessThanMinimumLengthException
        Inherits Raldano.Core.ExceptionsBase
        ''' <summary>
        ''' The minimum length is stored as a String even though it is a count. The caller converts
        ''' it, and the same string goes into the keyword.
        ''' </summary>
        Public Property PasswordLength As String
        ''' <summary>
        ''' The parameter shadows the property, as in the allowance exception above.
        ''' Me.PasswordLength is needed to assign the property rather than the parameter, and the
        ''' keyword is then built from the parameter.
        ''' </summary>
        Public Sub New(ByVal PasswordLength As String)
            Me.PasswordLength = PasswordLength
            ' False is passed here, unlike the True used by the report and termination exceptions.
            ' This keeps whatever treatment the inherited class gives to False keywords for this
            ' numeric value.
            Me.ExceptionKeyWords.Add(New ExceptionKeyWord(PasswordLength, False))
        End Sub
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00032"
            End Get
        End Property
    End Class

    Public Class PasswordSameAsLoginNameException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00010"
            End Get
        End Property
    End Class
    'I00033   MsgI00033   Cannot save password exists in Password history      
    Public Class PasswordExistsInHistoryException
        Inherits Raldano.Core.ExceptionsBase
        ''' <summary>
        ''' The history count is kept as a string and registered as a keyword with False, the same
        ''' way as the minimum password length.
        ''' </summary>
        Public Property PasswordHistoryCount As String
        Public Sub New(ByVal PasswordHistoryCount As String)
            Me.PasswordHistoryCount = PasswordHistoryCount
            Me.ExceptionKeyWords.Add(New ExceptionKeyWord(PasswordHistoryCount, False))
        End Sub
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00033"
            End Get
        End Property
    End Class
    'I00034   MsgI00034   Password does not contain any letter 
    Public Class PasswordDoesNotContainLetterException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00034"
            End Get
        End Property
    End Class
    'I00035   MsgI00035   Password does not contain any Number   
    Public Class PasswordDoesNotContainNumberException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00035"
            End Get
        End Property
    End Class

    'I00036   MsgI00036   Password does not contain any Special Character.   
    Public Class PasswordDoesNotContainSpecialCharacterException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00036"
            End Get
        End Property
    End Class
    'I00037   MsgI00037  Default property does not exist in user Properties   
    Public Class DefaultPropertyDoesNotExistInUserPropertiesException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00037"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The capital-letter check is declared apart from the other character-class checks but follows
    ''' the same no-payload pattern.
    ''' </summary>
    Public Class PasswordDoesNotContainCapitalCharacterException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00066"
            End Get
        End Property
    End Class
    Public Class InvalidMenuRightValue
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00003"
            End Get
        End Property
    End Class
    Public Class LoginNameAlreadyExistException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00003"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' This is a general access exception with no payload: it does not record which right or menu
    ''' was refused.
    ''' </summary>
    Public Class AccessDenied
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00212"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The employee-login exception here and EmployeeIsBlockedException further down concern
    ''' blocking from opposite sides. Only the later one can record an employee number.
    ''' </summary>
    Public Class EmployeeLoginNotBlockedException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00324"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The start-date checks from here to the birth-date check compare the employee start date with
    ''' payroll months, the corporate start date, the indemnity start date and the birth date. Each
    ''' has its own code, and none carries the dates.
    ''' </summary>
    Public Class EmployeeStartDateInPreviousPayrollMonthException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00019"
            End Get
        End Property
    End Class
    Public Class EmployeeStartDateInClosedMonthException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00058"
            End Get
        End Property
    End Class
    Public Class CorporateStartDateGreaterThanEmployeeStartDateException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00020"
            End Get
        End Property
    End Class

    Public Class IndemnityStartDateGreaterThanEmployeeStartDateException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00021"
            End Get
        End Property
    End Class

    Public Class IndemnityStartDateLessThanOrEqualCorporateStartDateException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00046"
            End Get
        End Property
    End Class
    Public Class EmployeeBirthDateGreaterThanOrEqualEmployeeStartDateException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00047"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' This class formats a single value, CatMinimumPay, into {0} of the inherited message, in the
    ''' same way as the salary-range exception at the top.
    ''' </summary>
    Public Class BaisSalaryLessThanCategoryMinimumPayException
        Inherits ExceptionsBase
        Public CatMinimumPay As String
        Public Sub New(ByVal pmCatMinimumPay As String)
            CatMinimumPay = pmCatMinimumPay
        End Sub

        ''' <summary>
        ''' Only {0} is supplied here, so an inherited template that refers to {1} makes
        ''' String.Format throw FormatException.
        ''' </summary>
        Public Overrides ReadOnly Property Message As String
            Get
                Return String.Format(MyBase.Message, CatMinimumPay)
            End Get
        End Property

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00048"
            End Get
        End Property
    End Class
    ''' <summary>
    ''' The unit and occupation names go into ExceptionKeyWords in constructor order, unit first.
    ''' Swapping the two Add calls would swap their positions in the collection.
    ''' </summary>
    Public Class NoActiveUnitOccupationLinkException
        Inherits Raldano.Core.ExceptionsBase

        Public Property UnitName As String

        Public Property OccupationName As String
        Public Sub New(ByVal UnitName As String, ByVal OccupationName As String)
            Me.UnitName = UnitName
            Me.OccupationName = OccupationName
            ' Both keywords use False, the same way as the occupation-grade exception below.
            Me.ExceptionKeyWords.Add(New Raldano.Core.ExceptionKeyWord(UnitName, False))
            Me.ExceptionKeyWords.Add(New Raldano.Core.ExceptionKeyWord(OccupationName, False))
        End Sub
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00052"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' This class follows the same two-keyword pattern as the unit-occupation exception above, with
    ''' occupation first and grade second.
    ''' </summary>
    Public Class NoActiveOccupationGradeLinkException
        Inherits Raldano.Core.ExceptionsBase

        Public Property OccupationName As String
        Public Property GradeName As String
        Public Sub New(ByVal OccupationName As String, ByVal GradeName As String)
            Me.OccupationName = OccupationName
            Me.GradeName = GradeName
            Me.ExceptionKeyWords.Add(New Raldano.Core.ExceptionKeyWord(OccupationName, False))
            Me.ExceptionKeyWords.Add(New Raldano.Core.ExceptionKeyWord(GradeName, False))
        End Sub

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00105"
            End Get
        End Property
    End Class
    'NoActiveOccupationCategoryLink
    Public Class NoActiveOccupationCategoryLinkException
        Inherits Raldano.Core.ExceptionsBase

        ''' <summary>
        ''' Unlike its two sibling link exceptions, this one stores plain fields and formats them in
        ''' Message. OccupationName fills {0} and CategoryName fills {1}, and nothing is added to
        ''' ExceptionKeyWords.
        ''' </summary>
        Public OccupationName As String

        Public CategoryName As String
        Public Sub New(ByVal pmOccupationName As String, ByVal pmCategoryName As String)
            OccupationName = pmOccupationName
            CategoryName = pmCategoryName
        End Sub
        Public Overrides ReadOnly Property Message As String
            Get
                Return String.Format(MyBase.Message, OccupationName, CategoryName)
            End Get
        End Property

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00053"
            End Get
        End Property

    End Class
    Public Class EmployeeHasPayrollInCurrentMonthException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00055"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The two timekeeping-number checks (this one and the next) separate a clash with an employee
    ''' number from a duplicate timekeeping number, each with its own code.
    ''' </summary>
    Public Class EmployeeNumberCanNotBeUsedAsTKNumberException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00056"
            End Get
        End Property
    End Class

    Public Class TKNumberAlreadyExistsException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00057"
            End Get
        End Property
    End Class

    Public Class EmployeeHasTerminationCalculationException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00062"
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
    ''' This class has two constructors, and the code it reports depends on which one was used and
    ''' on TheEmployeeNumber.
    ''' </summary>
    Public Class EmployeeIsBlockedException
        Inherits Raldano.Core.ExceptionsBase
        Public Property TheEmployeeNumber As String

        ''' <summary>
        ''' The parameterless form leaves TheEmployeeNumber as Nothing and adds no keyword, which
        ''' makes ErrorNo take its first branch.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' This form stores the number and also registers it as a keyword with False, so the second
        ''' code's message can include it.
        ''' </summary>
        Public Sub New(ByVal EmployeeNumber As String)
            Me.TheEmployeeNumber = EmployeeNumber
            Me.ExceptionKeyWords.Add(New Raldano.Core.ExceptionKeyWord(EmployeeNumber, False))
        End Sub


        ''' <summary>
        ''' The code is chosen every time ErrorNo is read. Nothing, "" or "   " give I00130, and a
        ''' value such as "E1042" gives I00253. Because the property is writable, setting it after
        ''' construction switches the code, but that does not add or remove the keyword.
        ''' </summary>
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                If String.IsNullOrWhiteSpace(TheEmployeeNumber) Then Return "I00130"
                Return "I00253"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The payroll-related checks from here to the admin-unit check carry no data. Each is told
    ''' apart only by its code.
    ''' </summary>
    Public Class BasicSalaryForNewHiresIsNotHandledByPayroll
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00135"
            End Get
        End Property
    End Class

    Public Class EmployeeHasClosedMonthlyPayroll
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00136"
            End Get
        End Property
    End Class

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

    Public Class UserCantModifySalary
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return ""
            End Get
        End Property
    End Class

    ''' <summary>
    ''' This class has no payload: it does not record the expected or actual number of characters.
    ''' </summary>
    Public Class InvalidNumberOfCharctersException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00283"
            End Get
        End Property
    End Class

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
    ''' This class carries no data, like the rest of the employee-state checks in this block.
    ''' </summary>
    Public Class CurrentEmployeeDoesntHasClosedMonthException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00333"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Most of the movement exceptions from here on describe ordering rules for an employee's
    ''' movement history, such as start dates, which movement may be changed, and continuity of
    ''' unit, occupation and grade. Each has its own code.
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
    ''' The two increase-start-date checks (this one and the one after the next) are separate types,
    ''' so new-employee timing and the general payroll-month range can be reported apart.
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
    ''' The parameterless constructor adds no keywords. The two-argument one names the entity and
    ''' field that did not change.
    ''' </summary>
    Public Class ThereisNoChangesException
        Inherits Raldano.Core.ExceptionsBase
        Public Property EntityName As String
        Public Property EntityFieldName As String
        Public Sub New()

        End Sub
        Public Sub New(ByVal EntityName As String, ByVal EntityFieldName As String)
            Me.EntityName = EntityName
            Me.EntityFieldName = EntityFieldName
            Me.ExceptionKeyWords.Add(New Raldano.Core.ExceptionKeyWord(EntityName, True))
            ' The field name uses the one-argument ExceptionKeyWord constructor, while the entity
            ' name above passes True explicitly. The two keywords can therefore be created with
            ' different settings.
            Me.ExceptionKeyWords.Add(New Raldano.Core.ExceptionKeyWord(EntityFieldName))
        End Sub

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00119"
            End Get
        End Property
    End Class
    ''' <summary>
    ''' This class is part of a chain of continuity checks: a new increase must start from the last
    ''' increase's new salary. The unit, occupation and grade checks below apply the same rule.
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
    ''' Two separate types cover the rules for the last movement: update (this class) and delete of
    ''' an unposted one (next class). This lets a caller report which of the two operations was
    ''' refused.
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

    ''' <summary>
    ''' This class and the posted-month check below carry no data, like the other movement errors.
    ''' </summary>
    Public Class CantInsertOrUpdateMovementForNewEmployeeException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00201"
            End Get
        End Property
    End Class

    Public Class MovementStartDateInPostedMonthException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00120"
            End Get
        End Property
    End Class

    Public Class OldUnitMustBeSameAsLastMovementNewUnitException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00087"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The first-day-of-month rule has its own type, separate from the posted-month and
    ''' work-interval date checks above.
    ''' </summary>
    Public Class MovementStartDateShouldBeInFirstDayofMonthException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00098"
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

    Public Class OldGradeMustBeSameAsLastMovementNewGradeException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00251"
            End Get
        End Property
    End Class

    Public Class NoAllowanceMovementDefinedException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00290"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' This class has no payload. It does not record the clashing date, so that date can appear
    ''' only if the inherited message supplies it.
    ''' </summary>
    Public Class DuplicateMovementDateException
        Inherits Raldano.Core.ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00291"
            End Get
        End Property

    End Class

End Namespace
