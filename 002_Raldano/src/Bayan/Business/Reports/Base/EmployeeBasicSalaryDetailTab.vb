' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeBasicSalaryDetailTab.vb (the sibling line's report base), in the Bayan types.
Imports Stimulsoft.Base.Drawing
Namespace Bayan.Business.Reports
''' <summary>
''' Detail tab for the basic salary field. It sorts on that field, right-aligns it and formats it
''' with the currency format string given to the constructor.
''' </summary>
Public Class EmployeeBasicSalaryDetailTab : Inherits DetailTab
    ''' <summary>
    ''' Currency format given at construction. The FormatString getter returns this value.
    ''' </summary>
    Dim _CurrencyFormat As String

    Sub New(ByVal _TabTitle As String, ByVal CurrencyFormat As String, ByVal Hide As Boolean)
        MyBase.New(_TabTitle)
        Me._CurrencyFormat = CurrencyFormat
        ' _Hide is inherited state, and the caller chooses it when the tab is created.
        _Hide = Hide
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.BasicSalary
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.BasicSalary
    End Function
    ''' <summary>
    ''' The SortOrder argument is not read, so every sort option gives the BasicSalary field name.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
        Return ReportProcessingMethod.FieldName.BasicSalary.ToString
    End Function

    Public Overrides ReadOnly Property HaveFormatString() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Property FormatType() As ReportProcessingMethod.FormatCellTypeEnum
        Get
            Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
        End Get
        Set(ByVal value As ReportProcessingMethod.FormatCellTypeEnum)
            ' The value goes to the base property, but the getter above does not read it back.
            ' Reads through this class keep returning FixedOnValue whatever is assigned.
            MyBase.FormatType = value
        End Set
    End Property

    Public Overrides Property FormatString() As String
        Get
            Return _CurrencyFormat
        End Get
        Set(ByVal value As String)
            ' As with FormatType, the getter returns _CurrencyFormat and not the base value stored
            ' here.
            MyBase.FormatString = value
        End Set
    End Property

    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Right
    End Function

End Class
End Namespace
