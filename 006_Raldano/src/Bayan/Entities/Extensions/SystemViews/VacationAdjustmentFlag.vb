' Lists the fourteen vacation adjustment flags, each a single letter with a short description and
' the name of the source that produces that kind of adjustment. Unlike the neighbouring lookups,
' nothing here goes through the resource manager. The texts are fixed English strings, and GetAll
' takes no culture arguments, so the same text is returned whatever the user's language. Each call
' builds a new list, ordered alphabetically by flag from A to Z.
Namespace Bayan.Entities.Extensions.SystemViews
	Public Class VacationAdjustmentFlag
		''' <summary>
		''' A single uppercase letter; GetAll assigns each letter only once, so it can serve as a
		''' lookup key.
		''' </summary>
		Public Property AdjustmentFlag As String
		Public Property FlagDescription As String
		''' <summary>
		''' Free text naming where the adjustment comes from; it matches FlagDescription exactly for
		''' H, L, M, T, U and Y.
		''' </summary>
		Public Property Source As String
		Public Shared Function GetAll() As List(Of VacationAdjustmentFlag)
			Dim items As New List(Of VacationAdjustmentFlag)
			Dim recordToAdd As VacationAdjustmentFlag

			' Every record is created with the parameterless constructor and filled through its
			' properties; the variable is reused, but each Add receives a fresh instance.
			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "A"
			recordToAdd.FlagDescription = "Adjustment by User"
			recordToAdd.Source = "Adjustment Days"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "C"
			recordToAdd.FlagDescription = "Auto Credit"
			recordToAdd.Source = "Auto Credit Vacations"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "D"
			recordToAdd.FlagDescription = "Credit"
			recordToAdd.Source = "Add In-lieu Days, Credit Sheet"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "H"
			recordToAdd.FlagDescription = "Rehire Balance Closue"
			recordToAdd.Source = "Rehire Balance Closue"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "L"
			recordToAdd.FlagDescription = "Leave Conversion"
			recordToAdd.Source = "Leave Conversion"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "M"
			recordToAdd.FlagDescription = "Month Days Adjustment"
			recordToAdd.Source = "Month Days Adjustment"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "N"
			recordToAdd.FlagDescription = "Regular Vacation"
			recordToAdd.Source = "Normal Vacations"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "P"
			recordToAdd.FlagDescription = "Accrual Payments"
			recordToAdd.Source = "Paid Vacations"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "R"
			recordToAdd.FlagDescription = "Termination Balance"
			recordToAdd.Source = "Termination Paid Vacations"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "S"
			recordToAdd.FlagDescription = "Starting Balance"
			recordToAdd.Source = "Vacation Starting Balance"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "T"
			recordToAdd.FlagDescription = "Overtime Accruals"
			recordToAdd.Source = "Overtime Accruals"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "U"
			recordToAdd.FlagDescription = "Subtractive Hours"
			recordToAdd.Source = "Subtractive Hours"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "Y"
			recordToAdd.FlagDescription = "Yearly Entitlement"
			recordToAdd.Source = "Yearly Entitlement"
			items.Add(recordToAdd)

			recordToAdd = New VacationAdjustmentFlag()
			recordToAdd.AdjustmentFlag = "Z"
			recordToAdd.FlagDescription = "Sick Balance Closue"
			recordToAdd.Source = " Closing Previuos Year Balance"
			items.Add(recordToAdd)

			Return items
		End Function
	End Class

End Namespace
