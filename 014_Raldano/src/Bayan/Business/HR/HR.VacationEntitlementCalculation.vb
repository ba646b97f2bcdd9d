' Works out how many vacation days an employee is entitled to for each vacation type and keeps
' those entitlements in step. For auto-credited types, the days come from rule bands keyed on
' completed years in the employee's current level, plus any extra band, unless the stored
' entitlement is marked Fixed. GetEmployeeVacationsEntitlmentViewForStatusChange builds the
' figures as a preview list without changing anything. CalculateEmployeeVacationEntitlements
' applies the same figures to the employee's entitlement collection and saves it. Entries whose
' type is not auto-credited are copied as stored in the preview but removed by the calculation,
' and two validation overloads guard updates and inserts.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces
Imports Raldano.Core
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Namespace Bayan.Business.HR


Partial Public Class HR
    Inherits Raldano.Bayan.Base.BusinessManagerBase
    Implements Raldano.Bayan.Interfaces.HR.IHR

#Region "Insert Employee Data"
    ''' <summary>
    ''' Builds the rows without touching the employee. Stored entitlements whose type is not
    ''' auto-credited come first, copied as they are. Then comes one row per auto-credited type
    ''' whose expected days are non-zero. GradeCode is taken from the caller instead of the
    ''' employee's own grade, so the bands can be evaluated for a grade the employee does not hold
    ''' yet.
    ''' </summary>
    Public Function GetEmployeeVacationsEntitlmentViewForStatusChange(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, GradeCode As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.VacationEntitlement) Implements Interfaces.HR.IHR.GetEmployeeVacationsEntitlmentViewForStatusChange
        Dim _VacationTypes = GetST.GetVacationTypes(ClusterCode, PropertyCode).Where(Function(v) v.AutoCredit)
        ' Service years are measured up to the first date of the current payroll month.
        Dim _PayrollMonth As PayrollMonth = GetST.GetCurrentPayrollMonth(ClusterCode, PropertyCode)

        Dim _Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        Dim _Out As New List(Of Entities.Extensions.Views.HR.EmployeeProfile.VacationEntitlement)
        For Each _Emp In (From l In _Employee.EmployeeVacationEntitlements Where Not (l.VacationType.AutoCredit)).ToList
            Dim _EmployeeVacationEntitlement = New EmployeeProfile.VacationEntitlement
            _EmployeeVacationEntitlement.ClusterCode = ClusterCode
            _EmployeeVacationEntitlement.PropertyCode = PropertyCode
            _EmployeeVacationEntitlement.EmployeeNumber = EmployeeNumber
            _EmployeeVacationEntitlement.EntitlementDays = _Emp.EntitlementDays
            _EmployeeVacationEntitlement.Fixed = _Emp.Fixed
            _EmployeeVacationEntitlement.VacationTypeCode = _Emp.VacationTypeCode
            _EmployeeVacationEntitlement.VacationTypeName = _Emp.VacationType.VacationTypeName
            _EmployeeVacationEntitlement.VacationTypeNameAlternate = _Emp.VacationType.VacationTypeNameAlternate

            _Out.Add(_EmployeeVacationEntitlement)


        Next


        For Each _VacationType In _VacationTypes
            ' A type already present in the output keeps its copied stored row, so no vacation
            ' type code appears twice.
            If _Out.Any(Function(O) O.VacationTypeCode = _VacationType.VacationTypeCode) Then
                Continue For
            End If
            Dim _ExpectedValue = GetEmployeeExpectedVacationEntitlement(_Employee.ClusterCode, _Employee.PropertyCode, _Employee.EmployeeNumber, _VacationType.VacationTypeCode, _Employee.EmployeeTypeCode, GradeCode, _Employee.StartDate, _Employee.LevelStartDate, _Employee.CorporateStartDate, _PayrollMonth.FirstDate)
            ' Zero comes back for daily or hourly paid employee types or when no band matches, and
            ' such types are left out of the preview instead of being shown with 0 days.
            If _ExpectedValue <> 0 Then
                Dim _EmployeeVacationEntitlement = New EmployeeProfile.VacationEntitlement
                _EmployeeVacationEntitlement.ClusterCode = ClusterCode
                _EmployeeVacationEntitlement.PropertyCode = PropertyCode
                _EmployeeVacationEntitlement.EmployeeNumber = EmployeeNumber
                _EmployeeVacationEntitlement.EntitlementDays = _ExpectedValue
                _EmployeeVacationEntitlement.Fixed = False
                _EmployeeVacationEntitlement.VacationTypeCode = _VacationType.VacationTypeCode
                _EmployeeVacationEntitlement.VacationTypeName = _VacationType.VacationTypeName
                _EmployeeVacationEntitlement.VacationTypeNameAlternate = _VacationType.VacationTypeNameAlternate
                _Out.Add(_EmployeeVacationEntitlement)
            End If
        Next
        Return _Out
    End Function
    ''' <summary>
    ''' Rebuilds the employee's entitlements in memory and then calls SaveChanges with Commit.
    ''' Unlike the preview, it uses the employee's own GradeCode and the payroll month supplied by
    ''' the caller.
    ''' </summary>
    Public Sub CalculateEmployeeVacationEntitlements(Employee As Employee, PayrollMonth As PayrollMonth, Commit As Boolean) Implements Interfaces.HR.IHR.CalculateEmployeeVacationEntitlements
        Dim _VacationTypes = GetST.GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).Where(Function(v) v.AutoCredit)
        Dim _Property = GetST.GetProperty(Employee.ClusterCode, Employee.PropertyCode)
        Dim _EmployeeType = GetST.GetEmployeeType(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeTypeCode)
        ' Entries are gathered first and removed in a second loop, because standard .NET
        ' collections do not allow removal while For Each is walking them.
        Dim _EmployeeVacationEntitlementRemove As New List(Of EmployeeVacationEntitlement)
        For Each _EmployeeVacationEntitlement In Employee.EmployeeVacationEntitlements
            If Not _EmployeeVacationEntitlement.VacationType.AutoCredit Then
                _EmployeeVacationEntitlementRemove.Add(_EmployeeVacationEntitlement)
                Continue For
            End If
        Next
        For Each _EmployeeVacationEntitlement In _EmployeeVacationEntitlementRemove
            Employee.EmployeeVacationEntitlements.Remove(_EmployeeVacationEntitlement)
        Next
        For Each _VacationType In _VacationTypes
            Dim _ExpectedValue = GetEmployeeExpectedVacationEntitlement(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, _VacationType.VacationTypeCode, Employee.EmployeeTypeCode, Employee.GradeCode, Employee.StartDate, Employee.LevelStartDate, Employee.CorporateStartDate, PayrollMonth.FirstDate)
            ' Only the first stored entry for the type is considered, and FirstOrDefault gives
            ' Nothing when the employee has none.
            Dim _CurrentEmployeeVacationEntitlement = Employee.EmployeeVacationEntitlements.Where(Function(V) V.VacationTypeCode = _VacationType.VacationTypeCode).FirstOrDefault
            If _CurrentEmployeeVacationEntitlement Is Nothing Then
                _CurrentEmployeeVacationEntitlement = New EmployeeVacationEntitlement
                _CurrentEmployeeVacationEntitlement.ClusterCode = Employee.ClusterCode
                _CurrentEmployeeVacationEntitlement.PropertyCode = Employee.PropertyCode
                _CurrentEmployeeVacationEntitlement.EmployeeNumber = Employee.EmployeeNumber
                _CurrentEmployeeVacationEntitlement.VacationTypeCode = _VacationType.VacationTypeCode
                _CurrentEmployeeVacationEntitlement.EntitlementDays = _ExpectedValue
                _CurrentEmployeeVacationEntitlement.Fixed = False
                ' A new entry is added only for a positive result, so a zero result, such as for a
                ' daily or hourly paid employee type, creates no row.
                If _ExpectedValue > 0 Then
                    Employee.EmployeeVacationEntitlements.Add(_CurrentEmployeeVacationEntitlement)
                End If

            Else
                ' Fixed entries keep their days, whatever the rules would now give.
                If _CurrentEmployeeVacationEntitlement.Fixed Then
                    Continue For
                End If
                ' An existing non-fixed entry is overwritten even when the new value is 0, so it
                ' stays in the collection with 0 days instead of being removed.
                _CurrentEmployeeVacationEntitlement.EntitlementDays = _ExpectedValue
            End If
        Next
        SaveChanges(Commit)

    End Sub
    Public Sub UpdateEmployeeVacationEntitlement(EmployeeVacationEntitlement As EmployeeVacationEntitlement, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeVacationEntitlement
        ' On update, the common profile checks, the payroll-impact checks for the logged-in
        ' employee and the non-negative days rule apply. The duplicate-type check runs only on Insert.
        ValidateEmployeeVacationEntitlement(EmployeeVacationEntitlement, LoginEmployeePropertyCode, LoginEmployeeNumber)
        Dim _EmployeeVacationEntitlementPrst As New EmployeeVacationEntitlementPrst(DataContext)
        _EmployeeVacationEntitlementPrst.Update(EmployeeVacationEntitlement, Commit)
    End Sub
    ''' <summary>
    ''' Applies these steps in order. Employee types with payment duration "D" or "H" get 0. A
    ''' stored entitlement marked Fixed returns its own days. Only otherwise are the rule bands
    ''' applied. The stored entry is read through GetEmployeeVacationEntitlement, not from an
    ''' in-memory employee collection.
    ''' </summary>
    Private Function GetEmployeeExpectedVacationEntitlement(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, EmployeeTypeCode As String, EmployeeGradeCode As String, EmployeeStartDate As Date, LevelStartDate As Date?, EmployeeCorporateStartDate As Date, ServiceYearsCalculationDate As Date) As Decimal
        Dim _EmployeeType = GetST.GetEmployeeType(ClusterCode, PropertyCode, EmployeeTypeCode)
        If _EmployeeType.PaymentDurationCode = "D" Or _EmployeeType.PaymentDurationCode = "H" Then
            Return 0
        End If

        Dim _EmployeeVacationEntitlement = GetEmployeeVacationEntitlement(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode)
        If Not _EmployeeVacationEntitlement Is Nothing Then
            If _EmployeeVacationEntitlement.Fixed Then
                Return _EmployeeVacationEntitlement.EntitlementDays
            End If
        End If
        Return GetEmployeeVacationEntitlementByRules(ClusterCode, PropertyCode, VacationTypeCode, EmployeeTypeCode, EmployeeStartDate, EmployeeCorporateStartDate, EmployeeGradeCode, LevelStartDate, ServiceYearsCalculationDate)
    End Function

    ''' <summary>
    ''' Adds the days of the first matching base band to the days of the first matching extra band.
    ''' Either may be missing, and with neither the result is 0. For example, 7 completed years with
    ''' a base band 5–10 of 21 days and an extra band 5–99 of 2 days gives 23.
    ''' </summary>
    Private Function GetEmployeeVacationEntitlementByRules(ClusterCode As String, PropertyCode As String, VacationTypeCode As String, EmployeeTypeCode As String, EmployeeStartDate As Date, EmployeeCorporateStartDate As Date, EmployeeGradeCode As String, LevelStartDate As Date?, ServiceYearsCalculationDate As Date) As Decimal
        Dim pEmployeeTypeCode As String = EmployeeTypeCode
        Dim pEmployeeGradeCode As String = EmployeeGradeCode
        Dim _ST As Interfaces.ST.IST = GetST()
        Dim _VacationType As VacationType = _ST.GetVacationType(ClusterCode, PropertyCode, VacationTypeCode)
        ' Sorting by FromYear makes FirstOrDefault below pick the lowest-starting band when bands
        ' overlap, and the same holds for the extras.
        Dim _VacationEntitlements As List(Of VacationEntitlement) = (From VE In _VacationType.VacationEntitlements Order By VE.FromYear).ToList
        Dim _VacationEntitlementsExtras As List(Of VacationEntitlementsExtra) = (From VE In _VacationType.VacationEntitlementsExtras Order By VE.FromYear).ToList
        Dim pEmployeeServiceYears = GetEmployeeServiceYears(EmployeeStartDate, ServiceYearsCalculationDate)
        Dim pEmployeeCorporateServiceYears = GetEmployeeServiceYears(EmployeeCorporateStartDate, ServiceYearsCalculationDate)
        Dim pEmployeeLevelCode As String = ""
        If Not (String.IsNullOrEmpty(pEmployeeGradeCode)) Then
            pEmployeeLevelCode = _ST.GetGrade(ClusterCode, PropertyCode, pEmployeeGradeCode).LevelCode
        End If
        ' The bands below are looked up by years in the current level, not by employment or
        ' corporate service years. CDec converts the function's result to Decimal, and Int keeps
        ' the completed years only.
        Dim pEmployeeServiceYearsInCurrentLevel As Decimal = Int(CDec(CalculateEmployeeServiceYearsInCurrentLevel(ClusterCode, PropertyCode, EmployeeStartDate, pEmployeeGradeCode, LevelStartDate, ServiceYearsCalculationDate)))
        Dim EmployeeYearsEntitlements As Decimal = 0
        ' Bands match on both ends inclusive, against completed years in the current level. The
        ' first band in FromYear order wins. For example, 4.5 years with bands 0–4 and 5–10 counts
        ' as 4 and matches the band 0–4.
        Dim _VacationEntitlement = (From VE In _VacationEntitlements Where VE.FromYear <= pEmployeeServiceYearsInCurrentLevel And VE.ToYear >= pEmployeeServiceYearsInCurrentLevel).FirstOrDefault
        If Not _VacationEntitlement Is Nothing Then
            EmployeeYearsEntitlements = _VacationEntitlement.EntitlementDays
        End If
        ' Extra bands are matched against the same completed years in the current level as the
        ' base bands, and their days are added rather than substituted.
        Dim _VacationEntitlementsExtra = (From VE In _VacationEntitlementsExtras Where VE.FromYear <= pEmployeeServiceYearsInCurrentLevel And VE.ToYear >= pEmployeeServiceYearsInCurrentLevel).FirstOrDefault
        If Not _VacationEntitlementsExtra Is Nothing Then
            EmployeeYearsEntitlements = EmployeeYearsEntitlements + _VacationEntitlementsExtra.EntitlementDays
        End If

        Return EmployeeYearsEntitlements
    End Function
    Private Sub ValidateEmployeeVacationEntitlement(EmployeeVacationEntitlement As EmployeeVacationEntitlement, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)
        Dim _EmployeeVacationEntitlements = GetEmployeeVacationEntitlements(EmployeeVacationEntitlement.ClusterCode, EmployeeVacationEntitlement.PropertyCode, EmployeeVacationEntitlement.EmployeeNumber).ToList
        EmployeeProfileCommonValidation(EmployeeVacationEntitlement.ClusterCode, EmployeeVacationEntitlement.PropertyCode, EmployeeVacationEntitlement.EmployeeNumber)
        ' The logged-in employee's property and number are passed only to this payroll-impact
        ' check.
        ValidateEmployeeProfileDetailsAffectPayroll(EmployeeVacationEntitlement.ClusterCode, EmployeeVacationEntitlement.PropertyCode, EmployeeVacationEntitlement.EmployeeNumber, LoginEmployeePropertyCode, LoginEmployeeNumber)
        ' Zero days passes, and only a negative value is rejected, with the exception naming the
        ' EntitlementDays property.
        If EmployeeVacationEntitlement.EntitlementDays < 0 Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeVacationEntitlement, Decimal)(Function(T) T.EntitlementDays))
        End If
    End Sub
    ''' <summary>
    ''' Insert-path overload chosen by TransTypeEnum. It runs the common profile checks, rejects a
    ''' second entitlement for a vacation type the employee already has with DuplicateKeyException,
    ''' and applies the same non-negative days rule. It takes no logged-in employee and runs no
    ''' payroll-impact check.
    ''' </summary>
    Private Sub ValidateEmployeeVacationEntitlement(pmTransType As TransTypeEnum, pmEmployeeVacationEntitlement As EmployeeVacationEntitlement)
        Dim EmployeeVacationEntitlement = pmEmployeeVacationEntitlement
        Dim _EmployeeVacationEntitlements = GetEmployeeVacationEntitlements(EmployeeVacationEntitlement.ClusterCode, EmployeeVacationEntitlement.PropertyCode, EmployeeVacationEntitlement.EmployeeNumber).ToList
        EmployeeProfileCommonValidation(EmployeeVacationEntitlement.ClusterCode, EmployeeVacationEntitlement.PropertyCode, EmployeeVacationEntitlement.EmployeeNumber)
        Select Case pmTransType
            Case TransTypeEnum.Insert
                ' The comparison is against entitlements already stored, so any stored row with
                ' the same VacationTypeCode counts as a duplicate, and other transaction types
                ' skip this check.
                If _EmployeeVacationEntitlements.Find(Function(v) v.VacationTypeCode = EmployeeVacationEntitlement.VacationTypeCode) IsNot Nothing Then
                    Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeVacationEntitlement, String)(Function(T) T.VacationTypeCode))
                End If

        End Select

        If EmployeeVacationEntitlement.EntitlementDays < 0 Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeVacationEntitlement, Decimal)(Function(T) T.EntitlementDays))
        End If
    End Sub
    ''' <summary>
    ''' Declared without a return type, so it returns Object holding the Decimal, which the caller
    ''' converts with CDec. When no level start date is known, service in the level is counted from
    ''' the employment start date.
    ''' </summary>
    Private Function CalculateEmployeeServiceYearsInCurrentLevel(pmClusterCode As String, pmPropertyCode As String, pmEmployeeStartDate As Date, pmEmployeeGradeCode As String, pmLevelStartDate As Date?, UpTo As Date)
        Dim _EmployeeLevelCode As String = ""
        If Not String.IsNullOrEmpty(pmEmployeeGradeCode) Then
            _EmployeeLevelCode = GetST.GetGrade(pmClusterCode, pmPropertyCode, pmEmployeeGradeCode).LevelCode
        End If
        If Not pmLevelStartDate.HasValue Then
            pmLevelStartDate = pmEmployeeStartDate
        End If
        ' Whole days divided by 365 gives fractional years with no leap-day adjustment. For
        ' example, 1,826 days gives about 5.003, which the caller truncates to 5. If UpTo is
        ' before the start date, the value is negative and Int rounds it further down.
        Dim _EmployeeCorporateServiceYears As Decimal = DateDiff(DateInterval.Day, CType(pmLevelStartDate, Date), UpTo) / 365.0
        Return _EmployeeCorporateServiceYears

    End Function
#End Region
End Class
End Namespace
