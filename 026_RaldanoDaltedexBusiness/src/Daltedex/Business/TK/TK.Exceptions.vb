' The timekeeping exceptions that the Daltedex TK files throw, as the Bayan line's TK holds them
' (008 Bayan/Business/TK/TK.Exceptions.vb), with the same error numbers.
Namespace Daltedex.Business.TK
Partial Public Class TK

    ''' <summary>
    ''' This class is declared inside TK, so code outside the class names it
    ''' TK.InsertingTKRecordIsApprovedInDailySheetException. Like the other eight classes here, it
    ''' adds no members of its own and differs only in the code its ErrorNo returns.
    ''' </summary>
    Public Class InsertingTKRecordIsApprovedInDailySheetException
        Inherits Raldano.Core.ExceptionsBase


        ''' <summary>
        ''' ErrorNo is a fixed string, the same on every instance. None of the nine codes in this
        ''' file repeats, so a caller can tell these exceptions apart by the code alone.
        ''' </summary>
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00075"
            End Get
        End Property
    End Class

    Public Class TKRecordDuplicatedStartDateException
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00079"
            End Get
        End Property
    End Class

    Public Class TKRecordClosedException
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00078"
            End Get
        End Property
    End Class

    Public Class TKRecordIntersectionTimeException
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00099"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Like InvalidDatePeriodForTerminatedEmployee, InvalidFutureDate and
    ''' TKRecordCantDeleteAccessDoors, this name lacks the Exception suffix. It still inherits
    ''' ExceptionsBase, so a handler for ExceptionsBase catches it.
    ''' </summary>
    Public Class InvalidEndDate
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00271"
            End Get
        End Property
    End Class

    Public Class InvalidDatePeriodForTerminatedEmployee
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00306"
            End Get
        End Property
    End Class

    Public Class InvalidFutureDate
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00307"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The codes are not kept in file order, so a new exception's code must be checked against all
    ''' nine listed here, not just the last.
    ''' </summary>
    Public Class DeletingTKRecordIsApprovedInTKDialySheetException
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00076"
            End Get
        End Property
    End Class

    Public Class TKRecordCantDeleteAccessDoors
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00218"
            End Get
        End Property
    End Class

End Class
End Namespace
