' Nested data shapes the report works with: an employee profile carrying its unit plus three
' levels of unit codes, names and record orders, payroll month descriptors, termination reason
' counts and per-unit turnover counts. Only two profile properties and one month property compute
' values; every other member is a plain settable property.
Namespace Bayan.Business.Reports
    
    Partial Public Class KeyHumanResourcesStatisticsReport
        Inherits BayanReportBase

#Region "Types"

        ''' <summary>
        ''' Flattens one employee's unit together with the Level1 to Level3 unit data into a single
        ''' row.
        ''' </summary>
        Public Class EmployeeProfileView

            Public Property ClusterCode As String

            Public Property PropertyCode As String

            Public Property EmployeeNumber As String

            Public Property UnitID As Integer

            Public Property UnitCode As String

            Public Property UnitName As String

            ''' <summary>
            ''' Record orders are nullable here and at each level, so rows may lack them.
            ''' </summary>
            Public Property RecordOrder As Integer?

            Public Property ParentUnitID As Integer?

            Public Property Level1UnitCode As String

            Public Property Level1UnitName As String

            Public Property Level1RecordOrder As Integer?

            Public Property Level2UnitCode As String

            Public Property Level2UnitName As String

            Public Property Level2RecordOrder As Integer?

            Public Property Level3UnitCode As String

            Public Property Level3UnitName As String

            Public Property Level3RecordOrder As Integer?

            Public Property ExchangeRate As Double

            Public Property PayMonth As String

            Public Property NationalityCode As String

            Public Property Foreigner As Boolean

            Public Property GradeCode As String

            Public Property GenderCode As String

            Public Property StartDate As Date

            ''' <summary>
            ''' Unlike StartDate, this date may be absent.
            ''' </summary>
            Public Property CorporateStartDate As Date?

            Public Property ServiceYearsCategory As Integer

            Public Property TransferInByDate As Boolean

            Public Property MonthlyPayrollTerminated As Boolean

            ''' <summary>The grade the statistics count the profile under.</summary>
            Public ReadOnly Property EmpGradeCode As String
                Get
                    ' Returns GradeCode unchanged, so the two always agree.
                    Return GradeCode
                End Get
            End Property

            ''' <summary>1 for a local employee, 2 for a foreigner.</summary>
            Public ReadOnly Property EmpNationalityGroupCode As Integer
                Get
                    ' Foreigner True gives 2 and False gives 1; no other value is possible.
                    Return If(Foreigner, 2, 1)
                End Get
            End Property

        End Class

        Public Class PayrollMonthNameView

            Public Property MonthNumber As String

            Public Property Year As String

            Public Property PayMonth As String

            Public Property FirstDate As String

            Public Property LastDate As String

            Public ReadOnly Property PayMonthOfLastYear As String
                Get
                    ' Reads characters 0 to 2 as the month part and 3 to 6 as a year, then
                    ' subtracts one: "Mar2024" gives "Mar2023". Characters after the seventh are
                    ' dropped, a shorter or null PayMonth throws, and the year is not padded, so
                    ' "0100" becomes "99".
                    Return PayMonth.Substring(0, 3) & (CInt(PayMonth.Substring(3, 4)) - 1).ToString()
                End Get
            End Property

        End Class

        ''' <summary>
        ''' One termination reason name with its occurrence count.
        ''' </summary>
        Public Class FrequentReasonForLeavingView

            Public Property TerminationReasonName As String

            Public Property Frequent As Integer

        End Class

        ''' <summary>
        ''' A turnover count keyed by a Level2 unit name.
        ''' </summary>
        Public Class DepartmentTurnOverView

            Public Property Level2UnitName As String

            Public Property Count As Integer

        End Class

#End Region

    End Class

End Namespace
