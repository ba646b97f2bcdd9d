' Defines a grouping tab that groups report rows by employee, reading and showing the employee
' number under GroupByOptions.Employee. The constructor passes the title, total title and
' show-total flag to GroupTab. Sorting takes GroupBySortingOptions rather than the
' ReportSortingOption used by the detail columns.
Imports Stimulsoft.Base.Drawing
Namespace Daltedex.Business.Reports
Public Class EmployeeNumberGroupTab : Inherits GroupTab

    Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _ShowTotal As Boolean)
        MyBase.New(_TabTitle, _TotalTabTitle, _ShowTotal)
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.EmployeeNumber
        End Get
    End Property
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return Reports.GroupByOptions.Employee
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.EmployeeNumber
    End Function

    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.EmpName
                Return ReportProcessingMethod.FieldName.EmployeeNumber.ToString
            Case GroupBySortingOptions.EmpNo
                Return ReportProcessingMethod.FieldName.EmployeeName.ToString
            ' ValueAsc sorts by "EmployeeNumber".
            Case GroupBySortingOptions.ValueAsc
                Return ReportProcessingMethod.FieldName.EmployeeNumber.ToString
        End Select
        ' Any other GroupBySortingOptions value returns Nothing.
        Return Nothing
    End Function

    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function
End Class
End Namespace
