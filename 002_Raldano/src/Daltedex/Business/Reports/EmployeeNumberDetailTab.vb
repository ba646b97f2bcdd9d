' Defines a left-aligned, unformatted detail column that shows the employee number. It uses the
' same sort mapping as the employee name column: EmpNo gives "EmployeeNumber" and EmpName gives
' "EmployeeName".
Imports Stimulsoft.Base.Drawing
Namespace Daltedex.Business.Reports
Public Class EmployeeNumberDetailTab : Inherits DetailTab

    Sub New(ByVal _TabTitle As String)
        MyBase.New(_TabTitle)
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.EmployeeNumber
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.EmployeeNumber
    End Function
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
        Select Case SortOrder
            Case ReportSortingOption.EmpNo
                Return ReportProcessingMethod.FieldName.EmployeeNumber.ToString
            Case ReportSortingOption.EmpName
                Return ReportProcessingMethod.FieldName.EmployeeName.ToString
        End Select
        ' Options outside EmpNo and EmpName return Nothing, so callers must allow for a missing
        ' sort field.
        Return Nothing
    End Function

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
