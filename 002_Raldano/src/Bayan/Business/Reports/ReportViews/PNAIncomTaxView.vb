' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/PNAIncomTaxView.vb (the sibling line's report view), in the Bayan types.


Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' Per-employee income tax row that repeats the property's name, address, tax number and phone on
''' every row, alongside the employee's tax figures.
''' </summary>
Public Class PNAIncomTaxView
    Inherits EmployeeBaseView

#Region "Properties"

    Public Property PropertyName As String
    Public Property PropertyAddress As String
    Public Property PropertyIncomeTaxNumber As String
    Public Property PropertyPhone As String
    Public Property AlternateLanguageCode As String
    Public Property EmployeeFullName As String
    Public Property IncomeTaxNumber As String
    Public Property IDNumber As String
    Public Property MaritalStatusName As String
    Public Property MaritalStatusCode As String
    ''' <summary>
    ''' Year is an Integer while Month is a String, so the two are compared and formatted
    ''' differently.
    ''' </summary>
    Public Property Year As Integer
    Public Property Children As Integer
    Public Property GrossSalary As Decimal
    Public Property Total As Decimal
    Public Property IncomeTax As Decimal
    ''' <summary>
    ''' The local currency code and format apply to GrossSalary, Total and IncomeTax, which carry no
    ''' currency of their own.
    ''' </summary>
    Public Property LocalCurrencyCode As String
    Public Property LocalCurrencyFormat As String
    Public Property Month As String
#End Region
End Class
End Namespace
