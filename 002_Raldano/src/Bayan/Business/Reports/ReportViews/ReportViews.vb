' Declares report row classes, each a plain set of auto-implemented properties with no methods or
' logic. Every class inherits either EmployeeBaseView or EmployeeView, so the fields here sit
' beside whatever those bases carry. Nothing in these classes validates, formats or derives a
' value. Nullable properties may hold Nothing when a figure is absent, while plain Decimal,
' Integer and Date properties default to zero or Date.MinValue.
Namespace Bayan.Business.Reports.ReportViews

    Public Class HeadCountDescritpionView
        Inherits EmployeeBaseView

        Public Property EmployeeName As String
        ''' <summary>
        ''' CanViewSalary is stored beside Salary, but neither property checks the other, so Salary
        ''' keeps its value whatever the flag holds.
        ''' </summary>
        Public Property CanViewSalary As Boolean
        Public Property Salary() As Nullable(Of Decimal)
        Public Property Rank As Decimal
        ''' <summary>
        ''' LowerLimit and UpperLimit are independent integers; no rule here keeps LowerLimit at or
        ''' below UpperLimit.
        ''' </summary>
        Public Property LowerLimit As Integer
        Public Property UpperLimit As Integer
        ''' <summary>
        ''' The format is kept as plain text and is not applied to Salary within this class.
        ''' </summary>
        Public Property CurrencyFormat As String

    End Class


    Public Class TerminatedEmployeesView
        Inherits EmployeeView

        Public Property Voluntary As Boolean
        Public Property CurrencyDecimals As Integer
        Public Property TerminationReasonName As String
        Public Property TerminationNotes As String
        Public Property DecimalForamt As String


    End Class
    Public Class Pre_EmployeementCheckListView
        Inherits EmployeeView

        Public Property CheckListCode As String
        Public Property CHeckListName As String
        Public Property Status As String

    End Class

    Public Class MedicalInsuranceMemberShipListView
        Inherits EmployeeView

        Public Property SpouseNumber As Nullable(Of Integer)
        Public Property SpouseName As String

        Public Property DependantNumber As Nullable(Of Integer)
        Public Property DependantName As String

        ''' <summary>
        ''' These counts are strings rather than numbers, so any counting must parse or test them
        ''' outside these properties.
        ''' </summary>
        Public Property SpouseForCount As String
        Public Property ChildForCount As String

    End Class

    Public Class TicketStatementView
        Inherits EmployeeBaseView

        Public Property EmployeeName As String
        Public Property AgeGroupCode As String
        Public Property AgeGroupName As String
        ''' <summary>
        ''' TicketDate is not nullable, so an unassigned value reads as Date.MinValue.
        ''' </summary>
        Public Property TicketDate As Date
        Public Property TicketCount() As Nullable(Of Decimal)
        Public Property TicketCost As Nullable(Of Decimal)
        Public Property TicketDescription As String
        ''' <summary>
        ''' BalanceBefore and BalanceAfter are set independently; the class does not compute one
        ''' from the other using TicketCount or TicketCost.
        ''' </summary>
        Public Property BalanceBefore As Nullable(Of Decimal)
        Public Property DecimalFormat As String
        Public Property CurrencyName As String
        Public Property BalanceAfter As Nullable(Of Decimal)
    End Class

    Public Class TicketBalanceView
        Inherits EmployeeBaseView

        Public Property AgeGroupCode As String
        Public Property AgeGroupName As String
        Public Property CurrentBalance As Decimal
    End Class

    Public Class ProfileAllowanceView
        Inherits EmployeeBaseView

        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceAmount As Nullable(Of Decimal)

    End Class

    Public Class BreakdownAverageIncomeByMonthView
        Inherits EmployeeBaseView

        ''' <summary>
        ''' Rank is Integer here but Decimal in HeadCountDescritpionView, so copying between the two
        ''' needs a conversion.
        ''' </summary>
        Public Property Rank As Integer
        Public Property LowerLimit As Integer
        Public Property UpperLimit As Integer
        Public Property AvarageIncome As Decimal
        Public Property Salary() As Nullable(Of Decimal)
        Public Property CurrencyFormat As String
        Public Property CanViewSalary As Boolean
        Public Property NoOfEmployees() As Nullable(Of Integer)
        ''' <summary>
        ''' Both rates are nullable Doubles, with Nothing meaning no rate was set; no conversion of
        ''' Salary or AvarageIncome happens in this class.
        ''' </summary>
        Public Property ExchangeRate As Nullable(Of Double)
        Public Property MasterExchangeRate As Nullable(Of Double)

    End Class


    Public Class MIMemberShipListByMonthView
        Inherits EmployeeView

        Public Property SpouseNumber As Nullable(Of Integer)
        Public Property SpouseName As String

        Public Property DependantNumber As Nullable(Of Integer)
        Public Property DependantName As String

        Public Property SpouseForCount As String
        Public Property ChildForCount As String
        ''' <summary>
        ''' RecordStatus is the only property this class adds beyond those of
        ''' MedicalInsuranceMemberShipListView.
        ''' </summary>
        Public Property RecordStatus As String

    End Class


    Public Class VacationStatementView
        Inherits EmployeeBaseView

        Public Property EmployeeName As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        ''' <summary>
        ''' StartDate reads as Date.MinValue when unset, while EndDate may be Nothing.
        ''' </summary>
        Public Property StartDate As Date
        Public Property EndDate As Nullable(Of Date)
        Public Property VacationDays As Nullable(Of Decimal)
        Public Property VacationDescription As String
        Public Property DocumentNumber As String
        Public Property BalanceBefore As Nullable(Of Decimal)
        Public Property BalanceAfter As Nullable(Of Decimal)

    End Class

End Namespace
