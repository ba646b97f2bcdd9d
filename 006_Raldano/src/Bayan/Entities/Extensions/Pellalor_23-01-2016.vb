' Groups employee and item/account validation exceptions under one region, each returning a fixed
' code from ErrorNo. The two item exceptions take an item entity name in their constructor and
' register it as an exception keyword. Their codes do not include that name. The remaining classes
' need no arguments.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
#Region "Employee Properties"
	''' <summary>
	''' throws if ordered as a result is not employee property
	''' </summary>
	''' <remarks></remarks>
	Public Class EmployeePropertyDoesNotExistInEmployeePropertiesException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00279"
			End Get
		End Property
	End Class

	Public Class InvalidEmployeeException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00284"
			End Get
		End Property
	End Class
	Public Class BlockedEmployeeException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00285"
			End Get
		End Property
	End Class
	Public Class EmployeeLoginPasswordNotSpecifiedException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00327"
			End Get
		End Property
    End Class

    ''' <summary>
    ''' Has no parameterless constructor, so every throw site must supply the item entity name.
    ''' </summary>
    Public Class ItemOrItemCollectionMustBeDefined
        Inherits Raldano.Core.ExceptionsBase

        ''' <summary>
        ''' The name is only added to ExceptionKeyWords; no property keeps it, unlike
        ''' AdminUnitCantBeDeactivatedException.
        ''' </summary>
        Public Sub New(ByVal ItemEntityName As String)
            ExceptionKeyWords.Add(New ExceptionKeyWord(ItemEntityName, True))

        End Sub
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00232"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Shares the constructor shape of ItemOrItemCollectionMustBeDefined but reports I00233 instead
    ''' of I00232.
    ''' </summary>
    Public Class ItemAndItemCollectionCanNotBeDefinedTogether
        Inherits Raldano.Core.ExceptionsBase

        Public Sub New(ByVal ItemEntityName As String)
            Me.ExceptionKeyWords.Add(New ExceptionKeyWord(ItemEntityName, True))

        End Sub

        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00233"
            End Get
        End Property
    End Class

    Public Class DBAccountOrCRAccountMustBeDefined
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00234"
            End Get
        End Property
    End Class

    Public Class SwapAllowedOnlywithinSameVouchType
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00245"
            End Get
        End Property
    End Class

#End Region


End Namespace
