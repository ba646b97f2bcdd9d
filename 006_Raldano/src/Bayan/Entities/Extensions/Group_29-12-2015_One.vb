' Declares two budget-related exceptions whose only behavior is returning the fixed codes I00049
' and I00050 from ErrorNo.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions


	Public Class NoDefinedBudgetException
		Inherits ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00049"
			End Get
		End Property
	End Class

	Public Class FullbudgetException
		Inherits ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00050"
			End Get
		End Property
	End Class


End Namespace
