' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeNameDetailTab.vb (the sibling line's report base), in the Bayan types.
Imports Stimulsoft.Base.Drawing
Namespace Bayan.Business.Reports
''' <summary>
''' Detail tab whose FieldType and displayed field are both EmployeeName; the tab title goes
''' straight to the DetailTab constructor and the text is left aligned.
''' </summary>
Public Class EmployeeNameDetailTab : Inherits DetailTab

    Sub New(ByVal _TabTitle As String)
        MyBase.New(_TabTitle)
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.EmployeeName
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.EmployeeName
    End Function
    ''' <summary>
    ''' Maps the sort option to a field name string through enum ToString: EmpNo gives
    ''' "EmployeeNumber", EmpName gives "EmployeeName", and any other option falls through the
    ''' Select to Nothing.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
        Select Case SortOrder
            Case ReportSortingOption.EmpNo
                Return ReportProcessingMethod.FieldName.EmployeeNumber.ToString
            Case ReportSortingOption.EmpName
                Return ReportProcessingMethod.FieldName.EmployeeName.ToString
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' False, so this tab declares no format string, unlike EmployeeStartDateDetailTab, which
    ''' returns True and supplies a date format.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property HaveFormatString() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function
End Class
End Namespace
