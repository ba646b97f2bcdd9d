' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/SalaryReviewView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
Public Class SalaryReviewView
    Inherits EmployeeView
    Public Property CurrencyName As String
    Public Property CurrencyFormat As String
    Public Property RecStatus As String

    ''' <summary>
    ''' IncreaseDate is text, while DueIncreaseDate is a real Date.
    ''' </summary>
    Public Property IncreaseDate As String
    Public Property DueIncreaseDate As Date
    ''' <summary>
    ''' Previous, increase and new salary may be Nothing; percent and proposed always hold a number.
    ''' </summary>
    Public Property PrevBasicSalary As Decimal?
    Public Property IncreaseAmount As Decimal?
    Public Property NewBasicSalary As Decimal?
    Public Property LastSalaryIncreasePercent As Decimal
    Public Property ProposedSalary As Decimal

End Class
End Namespace
