' Row shapes for several reports, one class per report, holding only auto-implemented properties
' and no logic. All but the monthly head-count row inherit EmployeeView and add that report's
' columns. The head-count row stands alone and flattens a unit hierarchy into three fixed levels.
' Nullable properties let a row carry a missing value as Nothing rather than zero.
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.Reports.ReportCriteria
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports.ReportViews

#Region "ReportsSearchCriteria"
    Public Class MIMemberShipCertificationView
        Inherits EmployeeView
        Public Property ClassCode As String
        Public Property ClassName As String
        ''' <summary>
        ''' Not nullable, so an unset birth date reads as DateTime.MinValue rather than Nothing.
        ''' </summary>
        Public Property BirthDate As DateTime
        Public Property DependantTypeCode As String
        Public Property GenderName As String
        Public Property CoverageDate As Nullable(Of DateTime)
        Public Property MINumber As String
        Public Property EmployeeShare As Nullable(Of Decimal)
        Public Property EmployerShare As Nullable(Of Decimal)
        ''' <summary>
        ''' Held as its own value; nothing here computes it from EmployeeShare and EmployerShare, so
        ''' the two can disagree.
        ''' </summary>
        Public Property TotalShare As Nullable(Of Decimal)
        Public Property DependantTypeName As String
        Public Property CurrencyFormat As String
    End Class
    Public Class HeadCountByMonthView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property UnitID As String
        Public Property UnitCode As String
        Public Property UnitName As String
        Public Property RecordOrder As Nullable(Of Integer)
        Public Property ParentUnitID As Nullable(Of Integer)
        ''' <summary>
        ''' Each level has a code, a name and a record order, so one row carries the path through
        ''' three levels next to its own unit.
        ''' </summary>
        Public Property Level1UnitCode As String
        Public Property Level1UnitName As String
        Public Property Level1RecordOrder As Nullable(Of Integer)
        Public Property Level2UnitCode As String
        Public Property Level2UnitName As String
        Public Property Level2RecordOrder As Nullable(Of Integer)
        Public Property Level3UnitCode As String
        Public Property Level3UnitName As String
        Public Property Level3RecordOrder As Nullable(Of Integer)
        Public Property EmployeeCount As Nullable(Of Integer)
        ''' <summary>
        ''' A String, so sorting by it as text puts "10" before "2"; sorting by month needs a
        ''' numeric conversion.
        ''' </summary>
        Public Property MonthNumber As String
        Public Property MonthName As String
    End Class

    Public Class EmployeesByAgeView
        Inherits EmployeeView
        Public Property Age As Integer
        Public Property Rank As Integer
        ''' <summary>
        ''' Band limits are strings, so any numeric comparison against Age needs parsing first.
        ''' </summary>
        Public Property LowerLimit As String
        Public Property UpperLimit As String
        Public Property Amount As Integer
    End Class

    Public Class EmployeesLastInceaseView
        Inherits EmployeeView
        Public Property LastIncreaseDate As DateTime
        Public Property PreviousSalary As Nullable(Of Decimal)
        Public Property IncreaseAmount As Nullable(Of Decimal)
        Public Property NewSalary As Nullable(Of Decimal)
        Public Property CurrencyName As String
        Public Property CurrencyFormat As String
        ''' <summary>
        ''' Only carries the flag; the salary properties are still set and readable whatever its
        ''' value.
        ''' </summary>
        Public Property CanViewSalary As Boolean
    End Class

    Public Class EmployeeServiceYearsView
        Inherits EmployeeView
        Public Property ServiceYear As Nullable(Of Decimal)
        Public Property Rank As Integer
        Public Property LowerLimit As String
        Public Property UpperLimit As String
        Public Property Amount As Integer
    End Class

    Public Class VacationCurrentBalancesView
        Inherits EmployeeView
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property CurrentBalance As Nullable(Of Decimal)
    End Class

    Public Class EmployeeVacationEntitlementView
        Inherits EmployeeView
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property EntitlementDays As Nullable(Of Decimal)
    End Class

    Public Class OverEntitlementVacationBalanceView
        Inherits EmployeeView
        Public Property CurrentBalance As Nullable(Of Decimal)
        Public Property EntitlementDays As Nullable(Of Decimal)
        ''' <summary>
        ''' Not derived here from CurrentBalance and EntitlementDays, so the class does not keep it
        ''' consistent with them.
        ''' </summary>
        Public Property ExtraDays As Nullable(Of Decimal)
    End Class

    Public Class TotalTakenVacationsView
        Inherits EmployeeView
        ''' <summary>
        ''' A free string with no set of allowed values in this class.
        ''' </summary>
        Public Property RecordType As String
        Public Property VacationDays As Nullable(Of Decimal)
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
    End Class
#End Region

End Namespace
