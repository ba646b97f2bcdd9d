' Defines allowance-related validation exceptions. Each one derives from
' Raldano.Core.ExceptionsBase and overrides ErrorNo to return a fixed code. Only
' AllowanceCanNotAffectOvertimeCalculationsException carries data. Its named constructor stores
' the allowance name and also registers it as an exception keyword, and its ErrorNo appends that
' name to the code.
Namespace Bayan.Entities.Extensions
	Public Class AllowanceCanNotAffectOvertimeCalculationsException
		Inherits Raldano.Core.ExceptionsBase
		''' <summary>
		''' Leaves SignificantAllowanceName as Nothing, so ErrorNo reports the bare code I00142.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		''' <summary>
		''' Stores the name for ErrorNo and adds it to ExceptionKeyWords. The keyword is added even
		''' when the name is empty or Nothing.
		''' </summary>
		Public Sub New(ByVal AllowanceName As String)
			SignificantAllowanceName = AllowanceName
			Me.ExceptionKeyWords.Add(New Raldano.Core.ExceptionKeyWord(AllowanceName, False))
		End Sub
		Public Property SignificantAllowanceName As String
		''' <summary>
		''' A blank or whitespace name gives just the code; otherwise the name follows a colon, e.g.
		''' "Housing" yields "I00142 : Housing".
		''' </summary>
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				If String.IsNullOrWhiteSpace(SignificantAllowanceName) Then
					Return "I00142"
				Else
					Return "I00142 : " & SignificantAllowanceName
				End If

			End Get
		End Property
	End Class


	''' <summary>
	''' Like every other class after the first in this file, it has no constructor of its own and
	''' only supplies a constant ErrorNo.
	''' </summary>
	Public Class FixedIncomeTaxPercentCannothaveValueException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00143"
			End Get
		End Property
	End Class

	Public Class AllowanceUsedInMonthlyPayrollException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00144"
			End Get
		End Property
	End Class

	Public Class AllowanceUsedInEmployeeAllowancesException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00145"
			End Get
		End Property
	End Class


	Public Class PercentofBasicorDailyException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00149"
			End Get
		End Property
	End Class

	Public Class NonRecurringAllowanceCannotAffectVactionPaymentCalculationException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00150"
			End Get
		End Property
	End Class

	Public Class NonRecurringAllowanceCannotAffectsIndemnityCalculationCalculationException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00151"
			End Get
		End Property
	End Class

	Public Class NonRecurringAllowanceCannotSpecifyMaxAmountPerMonthException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00152"
			End Get
		End Property
	End Class

	Public Class SSInformationSpecifiedOnlyifAllowanceIncludedinSSException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00153"
			End Get
		End Property
	End Class

	Public Class TaxExemptionInformationSpecifiedOnlyifAllowanceTaxableException
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00154"
			End Get
		End Property
	End Class


	Public Class AllowanceHasIncomeTaxFamilyExemption
		Inherits Raldano.Core.ExceptionsBase
		Public Overrides ReadOnly Property ErrorNo As String
			Get
				Return "I00244"
			End Get
		End Property
	End Class

End Namespace
