' Bayan copy of the Daltedex report file Daltedex/Business/Reports/GroupDetailTabXmlReaderEmployee.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports

    ''' <summary>
    ''' Detail-tab description for employee grouping that shows the employee number, left-aligned.
    ''' It shares GroupBy Employee with EmployeeNameGroupDetailTab, and the two differ only in
    ''' FieldType and in the field displayed.
    ''' </summary>
    Public Class EmployeeNumberGroupDetailTab : Inherits GroupDetailTab
        ''' <summary>
        ''' The three titles are handed unchanged to GroupDetailTab.
        ''' </summary>
        Sub New(ByVal _TabSummaryTitle As String, ByVal _TabDetailTitle As String, ByVal _TotalTabTitle As String)
            MyBase.New(_TabSummaryTitle, _TabDetailTitle, _TotalTabTitle)
        End Sub
        Public Overrides ReadOnly Property GroupBy() As GroupByOptions
            Get
                Return Reports.GroupByOptions.Employee
            End Get
        End Property

        Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
            Get
                Return ReportProcessingMethod.FieldType.EmployeeNumber
            End Get
        End Property

        Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
            Return ReportProcessingMethod.FieldName.EmployeeNumber
        End Function
        ''' <summary>
        ''' Maps the report sorting option to a column name as text, taken from the enum member
        ''' names: EmpNo gives "EmployeeNumber" and EmpName gives "EmployeeName". Any other
        ''' ReportSortingOption falls out of the Select and returns Nothing, so callers get no sort
        ''' column for it.
        ''' </summary>
        Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
            Select Case SortOrder
                Case Reports.ReportSortingOption.EmpNo
                    Return ReportProcessingMethod.FieldName.EmployeeNumber.ToString
                Case ReportSortingOption.EmpName
                    Return ReportProcessingMethod.FieldName.EmployeeName.ToString
            End Select
            Return Nothing
        End Function

        Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Function

    End Class
    ''' <summary>
    ''' Uses the same Employee grouping as EmployeeNumberGroupDetailTab, but both its FieldType and
    ''' its displayed field are EmployeeName.
    ''' </summary>
    Public Class EmployeeNameGroupDetailTab : Inherits GroupDetailTab
        Sub New(ByVal _TabSummaryTitle As String, ByVal _TabDetailTitle As String, ByVal _TotalTabTitle As String)
            MyBase.New(_TabSummaryTitle, _TabDetailTitle, _TotalTabTitle)
        End Sub
        Public Overrides ReadOnly Property GroupBy() As GroupByOptions
            Get
                Return Reports.GroupByOptions.Employee
            End Get
        End Property
        Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
            Get
                Return ReportProcessingMethod.FieldType.EmployeeName
            End Get
        End Property
        Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
            Return ReportProcessingMethod.FieldName.EmployeeName
        End Function

        ''' <summary>
        ''' Uses the same mapping as the number tab, whichever field this tab displays: EmpNo sorts
        ''' by employee number and EmpName by employee name. Any other option returns Nothing.
        ''' </summary>
        Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
            Select Case SortOrder
                Case Reports.ReportSortingOption.EmpNo
                    Return ReportProcessingMethod.FieldName.EmployeeNumber.ToString
                Case ReportSortingOption.EmpName
                    Return ReportProcessingMethod.FieldName.EmployeeName.ToString
            End Select
            Return Nothing
        End Function
        Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Function

    End Class

    ''' <summary>
    ''' Detail-tab description for grouping by record type. It displays RecordTypeName,
    ''' left-aligned, under the RecordType grouping.
    ''' </summary>
    Public Class RecordTypeGroupDetailTab : Inherits GroupDetailTab
        Sub New(ByVal _TabSummaryTitle As String, ByVal _TabDetailTitle As String, ByVal _TotalTabTitle As String)
            MyBase.New(_TabSummaryTitle, _TabDetailTitle, _TotalTabTitle)
        End Sub
        Public Overrides ReadOnly Property GroupBy() As GroupByOptions
            Get
                Return GroupByOptions.RecordType
            End Get
        End Property
        Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
            Get
                Return ReportProcessingMethod.FieldType.RecordType
            End Get
        End Property
        Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
            Return ReportProcessingMethod.FieldName.RecordTypeName
        End Function
        ''' <summary>
        ''' Sorting in this tab follows employee fields, not the record type. EmpNo gives
        ''' "EmployeeNumber", EmpName gives "EmployeeName", and any other option gives Nothing.
        ''' </summary>
        Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
            Select Case SortOrder
                Case Reports.ReportSortingOption.EmpNo
                    Return ReportProcessingMethod.FieldName.EmployeeNumber.ToString
                Case ReportSortingOption.EmpName
                    Return ReportProcessingMethod.FieldName.EmployeeName.ToString
            End Select
            Return Nothing
        End Function

        Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Function

    End Class
End Namespace
