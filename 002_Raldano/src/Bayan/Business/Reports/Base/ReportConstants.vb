' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportConstants.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Shared format patterns and key names, all compile-time constants. A Const is copied into each
''' assembly that reads it when that assembly is built, so changing a value means rebuilding those
''' assemblies.
''' </summary>
Public Class ReportConstants
#Region "Constants"
    ''' <summary>
    ''' In .NET custom patterns MM is the month and mm the minutes, and an unescaped slash prints
    ''' the current culture's date separator.
    ''' </summary>
    Public Const DateFormat As String = "dd/MM/yyyy"
    Public Const DateTimeFormat As String = "dd/MM/yyyy HH:mm:ss"
    Public Const CustomReportsStartIndex As Integer = 900

#End Region

#Region "Variables"
    ''' <summary>
    ''' The names match the outer constants, but each value is the key name itself.
    ''' Variables.DateFormat is the text DateFormat, while ReportConstants.DateFormat is the
    ''' pattern.
    ''' </summary>
    Public Class Variables
        Public Const DateFormat As String = "DateFormat"
        Public Const DateTimeFormat As String = "DateTimeFormat"
        Public Const DisplayAlternateNames As String = "DisplayAlternateNames"
        Public Const UseMultiCurrency As String = "UseMultiCurrency"
        Public Const MasterCurrencyFormat As String = "MasterCurrencyFormat"
        Public Const EmployeeNamesMode As String = "EmployeeNamesMode"
        Public Const SortByEmployeeNumber As String = "SortByEmployeeNumber"
        Public Const SortGroupBy As String = "SortGroupBy"
        Public Const Summarized As String = "Summarized"
        Public Const GroupBy As String = "GroupBy"
    End Class
#End Region

#Region "Navigation"
    Public Const Level1Unit As String = "Level1Unit"
    Public Const Level2Unit As String = "Level2Unit"
    Public Const Level3Unit As String = "Level3Unit"
    Public Const Employee As String = "Employee"
    Public Const Occupation As String = "Occupation"
#End Region

End Class
End Namespace
