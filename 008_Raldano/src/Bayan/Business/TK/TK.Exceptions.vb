' Declares a set of exception types nested inside the partial TK class. Each derives from
' Raldano.Core.ExceptionsBase and differs from the others only in the fixed error number string
' its ErrorNo property returns. The types hold no state and add no members beyond that override,
' so code that catches them can tell failures apart by type or by ErrorNo. Within this file every
' class returns a distinct code.
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Ioc
Imports Raldano.Core

Namespace Bayan.Business.TK
Partial Public Class TK
    Inherits Raldano.Bayan.Base.BusinessManagerBase
    Implements ITK


    ''' <summary>
    ''' Because these classes are nested, callers outside TK refer to them through it, for example
    ''' TK.DeleteSystemRecordException.
    ''' </summary>
    Public Class DeleteSystemRecordException
        Inherits Raldano.Core.ExceptionsBase


        ''' <summary>
        ''' ErrorNo is an overridden property rather than a stored field, so the code is fixed per
        ''' type and is the same for every instance. Editing the literal changes what every throw
        ''' site of this type reports.
        ''' </summary>
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00081"
            End Get
        End Property
    End Class

    Public Class InterfaceCodeAlreadyExistsException
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00094"
            End Get
        End Property
    End Class

    Public Class TKInterfaceInTKInterfaceLeaveException
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00095"
            End Get
        End Property
    End Class

    Public Class TKInterfaceInPropertiesException
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00096"
            End Get
        End Property
    End Class

    Public Class InsertingTKRecordIsApprovedInDailySheetException
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00075"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Like the other types here, this one carries no data about the offending record. Anything
    ''' beyond the code must come through what ExceptionsBase itself offers.
    ''' </summary>
    Public Class TKRecordDuplicatedStartDateException
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00079"
            End Get
        End Property
    End Class

    Public Class DeletingTKRecordIsApprovedInTKDialySheetException
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00076"
            End Get
        End Property
    End Class

    Public Class UpdatingTKRecordIsApprovedInDailySheetException
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00077"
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
    ''' Its name lacks the Exception suffix that most of the other types use, but it still derives
    ''' from ExceptionsBase and is caught the same way.
    ''' </summary>
    Public Class TKRecordCantDeleteAccessDoors
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00218"
            End Get
        End Property
    End Class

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

    ''' <summary>
    ''' New error cases follow the same pattern: a nested class that inherits ExceptionsBase and
    ''' whose ErrorNo returns its own literal, kept distinct from the codes above.
    ''' </summary>
    Public Class InvalidFutureDate
        Inherits Raldano.Core.ExceptionsBase


        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00307"
            End Get
        End Property
    End Class


End Class
End Namespace
