' The exceptions that the Daltedex business files throw and that the Daltedex line lacks, as the
' Bayan line holds them (006 Bayan Group_29-12-2015_One.vb, EmployeeBaseException.vb), with the
' same error numbers.
Imports Raldano.Core

Namespace Daltedex.Entities.Extensions
    ''' <summary>
    ''' Each class here derives from ExceptionsBase and overrides ErrorNo with its own fixed code;
    ''' this one and FullbudgetException carry no extra data.
    ''' </summary>
    Public Class NoDefinedBudgetException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00049"
            End Get
        End Property
    End Class

    Public Class FullbudgetException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00050"
            End Get
        End Property
    End Class

''' <summary>
''' Stores the user name in its property and also adds it to the inherited ExceptionKeyWords list,
''' so it goes with the error as a keyword.
''' </summary>
Public Class UserCantBlockTimeKeeping
    Inherits Raldano.Core.ExceptionsBase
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

''' <summary>
''' Built the same way as UserCantBlockTimeKeeping, differing only in its ErrorNo.
''' </summary>
Public Class UserCantReleaseTimeKeeping
    Inherits Raldano.Core.ExceptionsBase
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
''' Carries nothing but its ErrorNo, like PaidDaysMustBeLessThanAccruedDays and
''' TimeKeepingIsBlockedException.
''' </summary>
Public Class EmployeePaymentDurationMustBeMonthlyException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00175"
        End Get
    End Property
End Class

Public Class PaidDaysMustBeLessThanAccruedDays
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00176"
        End Get
    End Property
End Class

Public Class InvalidAmountValue
    Inherits Raldano.Core.ExceptionsBase
    ''' <summary>
    ''' No explicit MyBase.New here; Visual Basic calls the base parameterless constructor
    ''' implicitly before the body runs.
    ''' </summary>
    Public Sub New(ByVal Value As String)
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
    ''' Typed Object, while the constructor assigns it a String.
    ''' </summary>
    Public Property Value() As Object
End Class

''' <summary>
''' Same shape as InvalidAmountValue, with its own ErrorNo.
''' </summary>
Public Class InvalidPayRateValue
    Inherits Raldano.Core.ExceptionsBase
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
Public Class TimeKeepingIsBlockedException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00206"
        End Get
    End Property
End Class
End Namespace
