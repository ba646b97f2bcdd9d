' Turns a report's filter criteria into typed values for report queries, and loads the employee
' and employee-type lists saved for a session. The criteria getters hand the lookup to
' IsOptionSelected, GetSelectedOtherOptionValue or GetSingleValueFromOtherOptions, then take the
' first match, convert the single value, or translate enum selections into codes. GetUpToDate
' reads the criteria's DateSelectionList directly. The two array functions build a persistence
' wrapper on the caller's data context and filter its rows by cluster, property and session. The
' functions read only their arguments and can be called in any order.
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Enumerations
Imports Raldano.Bayan.Model.Persistence
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Linq.Expressions
Imports System.Data.Entity

Namespace Bayan.Business.Reports
Partial Public Module Helper
#Region "FilterCriteria"
#Region "Employee"
#Region "OtherOptions"
    ''' <summary>
    ''' Answers whether one flag option is ticked. FilterCriteiraObj is passed ByRef here and in
    ''' every getter below, but none of them reassigns it.
    ''' </summary>
    Public Function GetRepeatEmployeeInAllRecords(ByRef FilterCriteiraObj As Reports.FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.RepeatEmployeeInAllRecords)
    End Function
    Public Function GetShowClosedLoans(ByRef FilterCriteiraObj As Reports.FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowClosedLoans)
    End Function
    ''' <summary>
    ''' First throws InvalidOperationException when no value of this enum is selected. When several
    ''' are selected, only the first in the helper's order is returned. The same holds for every
    ''' single-enum getter down to GetViewOptions.
    ''' </summary>
    Public Function GetDateMode(ByRef FilterCriteiraObj As Reports.FilterCriteira) As DateModeEnum
        Return GetSelectedOtherOptionValue(Of DateModeEnum)(FilterCriteiraObj).First
    End Function
    Public Function GetCellOption(ByRef FilterCriteiraObj As Reports.FilterCriteira) As CellOption
        Return GetSelectedOtherOptionValue(Of CellOption)(FilterCriteiraObj).First
    End Function
    Public Function GetAttendanceSheetMode(ByRef FilterCriteiraObj As Reports.FilterCriteira) As AttendanceSheetMode
        Return GetSelectedOtherOptionValue(Of AttendanceSheetMode)(FilterCriteiraObj).First
    End Function
    Public Function GetOvertimeMode(ByRef FilterCriteiraObj As Reports.FilterCriteira) As OvertimeOption
        Return GetSelectedOtherOptionValue(Of OvertimeOption)(FilterCriteiraObj).First
    End Function
    Public Function GetBankTransferType(ByRef FilterCriteiraObj As Reports.FilterCriteira) As BankTransferTypeEnum
        Return GetSelectedOtherOptionValue(Of BankTransferTypeEnum)(FilterCriteiraObj).First
    End Function
    Public Function GetAllowanceType(ByRef FilterCriteiraObj As Reports.FilterCriteira) As AllowanceType
        Return GetSelectedOtherOptionValue(Of AllowanceType)(FilterCriteiraObj).First
    End Function
    Public Function GetVacationView(ByRef FilterCriteiraObj As Reports.FilterCriteira) As VacationViewOption
        Return GetSelectedOtherOptionValue(Of VacationViewOption)(FilterCriteiraObj).First
    End Function
    ''' <summary>
    ''' Maps each selected status to a one-letter code: resigned gives "C", transferred gives "T"
    ''' and active gives "A". Any other value is skipped. Selecting ActiveEmployees and
    ''' ResignedEmployees gives both codes, in the helper's order. No selection gives an empty list
    ''' rather than an exception.
    ''' </summary>
    Public Function GetEmployeeStatus(ByRef FilterCriteiraObj As Reports.FilterCriteira) As List(Of String)
        Dim result As New List(Of String)
        For Each item As EmployeeStatus In GetSelectedOtherOptionValue(Of EmployeeStatus)(FilterCriteiraObj)
            Select Case item
                Case EmployeeStatus.ResignedEmployees
                    result.Add("C")
                Case EmployeeStatus.TransferedEmployees
                    result.Add("T")
                Case EmployeeStatus.ActiveEmployees
                    result.Add("A")
            End Select
        Next
        Return result
    End Function
    Public Function GetStatus(ByRef FilterCriteiraObj As Reports.FilterCriteira) As Status
        Return GetSelectedOtherOptionValue(Of Status)(FilterCriteiraObj).First
    End Function
    Public Function GetSalaryMode(ByRef FilterCriteiraObj As Reports.FilterCriteira) As SalaryOption
        Return GetSelectedOtherOptionValue(Of SalaryOption)(FilterCriteiraObj).First
    End Function
    Public Function GetTicketOption(ByRef FilterCriteiraObj As Reports.FilterCriteira) As TicketOption
        Return GetSelectedOtherOptionValue(Of TicketOption)(FilterCriteiraObj).First
    End Function
    Public Function GetWithVacations(ByRef FilterCriteiraObj As Reports.FilterCriteira) As VacationsOption
        Return GetSelectedOtherOptionValue(Of VacationsOption)(FilterCriteiraObj).First
    End Function
    Public Function GetViewOptions(ByRef FilterCriteiraObj As Reports.FilterCriteira) As ViewOptions
        Return GetSelectedOtherOptionValue(Of ViewOptions)(FilterCriteiraObj).First
    End Function
    ''' <summary>
    ''' Keeps only the four ShowSignature values and drops any other SignatureOptions member. An
    ''' empty selection yields an empty list, so callers can test Contains without a null check.
    ''' </summary>
    Public Function GetSignatures(ByRef FilterCriteiraObj As Reports.FilterCriteira) As List(Of SignatureOptions)
        Dim result As New List(Of SignatureOptions)
        For Each item As SignatureOptions In GetSelectedOtherOptionValue(Of SignatureOptions)(FilterCriteiraObj)
            Select Case item
                Case SignatureOptions.ShowSignature1
                    result.Add(SignatureOptions.ShowSignature1)
                Case SignatureOptions.ShowSignature2
                    result.Add(SignatureOptions.ShowSignature2)
                Case SignatureOptions.ShowSignature3
                    result.Add(SignatureOptions.ShowSignature3)
                Case SignatureOptions.ShowSignature4
                    result.Add(SignatureOptions.ShowSignature4)
            End Select
        Next
        Return result
    End Function

    ''' <summary>
    ''' Only the first code is used. If the helper returns an empty list, indexing element 0 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function GetMovementTypesList(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As List(Of Integer)
        Dim MovementTypesCodes As List(Of Integer) = GetSelectedOtherOptionValue(Of Integer, String)(FilterCriteiraObj, Description)
        Dim MovementCode As Integer = MovementTypesCodes(0)
        ' A code of 0 produces an empty list instead of a one-item list holding 0. For example,
        ' codes [5, 7] give [5], and [0] gives [].
        If MovementCode = 0 Then
            Return New List(Of Integer)
        End If
        Dim Result As New List(Of Integer)
        Result.Add(MovementCode)
        Return Result
    End Function
    ''' <summary>
    ''' Returns the helper's list unchanged, keyed by Description. GetLoanTypeList,
    ''' GetVouchTypeList, GetPropertiesList and GetVacationTypeList work the same way.
    ''' </summary>
    Public Function GetActionTypeList(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As List(Of String)
        Return GetSelectedOtherOptionValue(Of String, String)(FilterCriteiraObj, Description)
    End Function
    Public Function GetLoanTypeList(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As List(Of Integer)
        Return GetSelectedOtherOptionValue(Of Integer, String)(FilterCriteiraObj, Description)
    End Function

    Public Function GetIntegerSingleValue(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As Integer
        ' CInt rounds a fractional value to the nearest even integer, so 2.5 becomes 2. A
        ' non-numeric string throws InvalidCastException, and Nothing converts to 0.
        ' GetNumberOfDecimals and GetRankStep behave the same.
        Return CInt(GetSingleValueFromOtherOptions(FilterCriteiraObj, Description))
    End Function
    Public Function GetStringSingleValue(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As String
        ' CStr keeps Nothing as Nothing, so a missing option reaches the caller as a null string
        ' rather than an empty one.
        Return CStr(GetSingleValueFromOtherOptions(FilterCriteiraObj, Description))
    End Function
    Public Function GetVouchTypeList(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As List(Of String)
        Return GetSelectedOtherOptionValue(Of String, String)(FilterCriteiraObj, Description)
    End Function
    Public Function GetPropertiesList(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As List(Of String)
        Return GetSelectedOtherOptionValue(Of String, String)(FilterCriteiraObj, Description)
    End Function
    ''' <summary>
    ''' Yields a code only when exactly one vacation type is selected. Zero or several selections
    ''' return Nothing, so [X] gives X and [X, Y] gives Nothing.
    ''' </summary>
    Public Function GetVacationTypeCode(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As String
        Dim VacationCodes As List(Of String) = GetSelectedOtherOptionValue(Of String, String)(FilterCriteiraObj, Description)
        If VacationCodes.Count = 1 Then
            ' Calls the helper a second time instead of reusing VacationCodes, which repeats the
            ' same lookup.
            Return GetSelectedOtherOptionValue(Of String, String)(FilterCriteiraObj, Description)(0)
        End If
        Return Nothing
    End Function
    Public Function GetToleranceMin(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As Decimal
        ' CDec turns Nothing into 0 and throws on text that is not a number. GetIncreasePercent
        ' converts the same way.
        Return CDec(GetSingleValueFromOtherOptions(FilterCriteiraObj, Description))
    End Function
    Public Function GetIncreasePercent(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As Decimal
        Return CDec(GetSingleValueFromOtherOptions(FilterCriteiraObj, Description))
    End Function
    Public Function GetNumberOfDecimals(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As Integer
        Return CInt(GetSingleValueFromOtherOptions(FilterCriteiraObj, Description))
    End Function
    Public Function GetRankStep(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As Integer
        Return CInt(GetSingleValueFromOtherOptions(FilterCriteiraObj, Description))
    End Function
    Public Function GetVacationTypeList(ByRef FilterCriteiraObj As Reports.FilterCriteira, Description As String) As List(Of String)
        Return GetSelectedOtherOptionValue(Of String, String)(FilterCriteiraObj, Description)
    End Function
#End Region
#End Region
#Region "Payroll"
    Public Function GetUpToPayMonth(ByRef FilterCriteiraObj As Reports.FilterCriteira) As String
        Return "12/2013"
    End Function
    Public Function GetUpToDate(ByRef FilterCriteiraObj As Reports.FilterCriteira) As Date
        ' Only the first AmountToDay entry counts, and any later entries with that field are
        ' ignored.
        Dim dsf = FilterCriteiraObj.DateSelectionList.FirstOrDefault(Function(d) d.SelectionField = DateSelectionEnum.AmountToDay)
        If dsf Is Nothing Then
            ' Returning Nothing from a Date function yields Date.MinValue. A missing entry and an
            ' entry holding the default date therefore look the same to the caller, who must
            ' compare the result with New Date.
            Return Nothing
        End If
        If (dsf.Value = New Date) Then
            Return Nothing
        End If
        Return CDate(dsf.Value)
    End Function
#End Region
#End Region
#Region "Arrays"
    Public Function GetEmployeesArray(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, SessionID As String)
        Dim EmployeesArrayPrst As New EmployeesArrayPrst(DataContext)
        ' All three keys must match exactly. ToList runs the query and returns the EmployeeNumber
        ' of every matching row, keeping duplicates and giving an empty list when the session
        ' stored nothing.
        Return (From E In EmployeesArrayPrst.GetAll Where E.ClusterCode = ClusterCode AndAlso _
                                            E.PropertyCode = PropertyCode AndAlso _
                                            E.SessionID = SessionID).Select(Function(E) E.EmployeeNumber).ToList
    End Function
    Public Function GetEmployeeTypesArray(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of String)
        Dim EmployeeTypesArrayPrst As New EmployeeTypesArrayPrst(DataContext)
        ' Same filter as GetEmployeesArray, but projects EmployeeTypeCode and declares a List(Of
        ' String) result.
        Return (From E In EmployeeTypesArrayPrst.GetAll Where E.ClusterCode = ClusterCode AndAlso _
                                            E.PropertyCode = PropertyCode AndAlso _
                                            E.SessionID = SessionID).Select(Function(E) E.EmployeeTypeCode).ToList

    End Function
#End Region

End Module
End Namespace
