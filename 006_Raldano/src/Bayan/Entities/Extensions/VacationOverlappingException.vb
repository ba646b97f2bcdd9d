' Vacation errors as ExceptionsBase subclasses, each reporting one fixed code through ErrorNo.
' Types built from an employee number, and one built from a vacation type and an employee number,
' keep those values in properties. Their constructors append the values to ExceptionKeyWords in
' parameter order. The remaining types take no arguments and add no keywords, so ErrorNo is their
' only detail. Handlers can always tell the types apart by type, but not always by code, since two
' pairs of types return the same value.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class VacationOverlappingException
    Inherits Raldano.Core.ExceptionsBase
    ''' <summary>
    ''' The employee number becomes the only keyword and is read once here. Assigning EmployeeNumber
    ''' afterwards changes the property but not ExceptionKeyWords.
    ''' </summary>
    Public Sub New(EmployeeNumber As String)
        Me.EmployeeNumber = EmployeeNumber
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Property EmployeeNumber As String
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00022"
        End Get
    End Property
End Class

''' <summary>
''' Takes no arguments, so nothing about the vacation or the employee reaches ExceptionKeyWords;
''' only the type and its code identify the case.
''' </summary>
Public Class DeleteVacationsInApprovedOrPostedDatesException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00017"
        End Get
    End Property
End Class

Public Class DeleteVacationAddedBySystemException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00097"
        End Get
    End Property
End Class

''' <summary>
''' Declares no constructor, so it is created through the inherited parameterless one, like the
''' other argument-free types here.
''' </summary>
Public Class DeleteVacationPostedException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00106"
        End Get
    End Property
End Class

Public Class DeleteVacationPostedPayrollMonthException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00107"
        End Get
    End Property
End Class

Public Class DeleteVacationStartDateException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00108"
        End Get
    End Property
End Class

Public Class EmployeeVacationPeriodMustBeSplitted
    Inherits Raldano.Core.ExceptionsBase
    ''' <summary>
    ''' Follows the same single-keyword pattern as VacationOverlappingException: the employee number
    ''' is stored and appended as the sole keyword.
    ''' </summary>
    Public Sub New(EmployeeNumber As String)
        Me.EmployeeNumber = EmployeeNumber
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Property EmployeeNumber As String
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00277"
        End Get
    End Property
End Class

''' <summary>
''' This type and the credit variant that follows differ only in type and code; both take and record
''' the employee number the same way.
''' </summary>
Public Class UnpaidEmployeeVacationCantBeAdjustment
    Inherits Raldano.Core.ExceptionsBase
    Public Sub New(EmployeeNumber As String)
        Me.EmployeeNumber = EmployeeNumber
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Property EmployeeNumber As String
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00188"
        End Get
    End Property
End Class

Public Class UnpaidEmployeeVacationCantBeCredit
    Inherits Raldano.Core.ExceptionsBase
    Public Sub New(EmployeeNumber As String)
        Me.EmployeeNumber = EmployeeNumber
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Property EmployeeNumber As String
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00189"
        End Get
    End Property
End Class

Public Class VacationStartDateInClosedMonthException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00198"
        End Get
    End Property
End Class

''' <summary>
''' Like the two neighbouring start-date types, it carries no keyword, so the employee and dates
''' involved are not part of the exception.
''' </summary>
Public Class VacationStartDateLessThanEmployeeStartDateException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00199"
        End Get
    End Property
End Class

Public Class VacationStartDateGreaterThanEmployeeTerminationDateException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00200"
        End Get
    End Property
End Class

Public Class CreditVacationMustHavePostiveVacationDaysException
    Inherits Raldano.Core.ExceptionsBase
    ''' <summary>
    ''' The employee number is the only keyword, added with the same False flag used for employee
    ''' numbers throughout this file.
    ''' </summary>
    Public Sub New(EmployeeNumber As String)
        Me.EmployeeNumber = EmployeeNumber
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Property EmployeeNumber As String

    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00202"
        End Get
    End Property
End Class

Public Class DebitVacationMustHaveNegativeVacationDaysException
    Inherits Raldano.Core.ExceptionsBase
    Public Sub New(EmployeeNumber As String)
        Me.EmployeeNumber = EmployeeNumber
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Property EmployeeNumber As String

    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00203"
        End Get
    End Property
End Class

Public Class DeleteVacationAddedByTKException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00204"
        End Get
    End Property
End Class

Public Class EmployeeVacationTypeCantAddedAsCreditForScheduledOffDaysException
    Inherits Raldano.Core.ExceptionsBase

    ''' <summary>
    ''' Keywords are added VacationType first, then EmployeeNumber, following parameter order rather
    ''' than the order in which the properties are declared. Swapping the Add calls changes which
    ''' value comes first.
    ''' </summary>
    Public Sub New(VacationType As String, EmployeeNumber As String)
        Me.VacationType = VacationType
        Me.EmployeeNumber = EmployeeNumber
        ExceptionKeyWords.Add(New ExceptionKeyWord(VacationType, False))
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub

    Public Property EmployeeNumber As String
    Public Property VacationType As String

    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00205"
        End Get
    End Property
End Class

''' <summary>
''' Returns the same code as DeleteVacationAddedByTKException, so the two can be told apart only by
''' type.
''' </summary>
Public Class DeleteVacationAddedByWFException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00204"
        End Get
    End Property
End Class

''' <summary>
''' Returns the same code as EmployeeVacationTypeCantAddedAsCreditForScheduledOffDaysException but,
''' unlike it, carries no keywords.
''' </summary>
Public Class UpdateVacationAddedByWFException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00205"
        End Get
    End Property
End Class
End Namespace
