' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeStartDateDetailTab.vb (the sibling line's report base), in the Bayan types.
Imports Stimulsoft.Base.Drawing
Namespace Bayan.Business.Reports
''' <summary>
''' Detail column for the employee start date. It is formatted as a date and left aligned.
''' </summary>
Public Class EmployeeStartDateDetailTab : Inherits DetailTab
    Dim _DateFormat As String
    Sub New(ByVal _TabTitle As String, ByVal DateFormat As String)
        MyBase.New(_TabTitle)
        Me._DateFormat = DateFormat
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.StartDate
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.StartDate
    End Function
    ''' <summary>
    ''' Always sorts by start date, whatever option is passed.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
        Return ReportProcessingMethod.FieldName.StartDate.ToString
    End Function

    Public Overrides ReadOnly Property HaveFormatString() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The getter always returns FixedOnValue, whatever was assigned. An assigned value only
    ''' reaches the base property.
    ''' </summary>
    Public Overrides Property FormatType() As ReportProcessingMethod.FormatCellTypeEnum
        Get
            Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
        End Get
        Set(ByVal value As ReportProcessingMethod.FormatCellTypeEnum)
            MyBase.FormatType = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the date format given to the constructor. A value assigned here goes to the base
    ''' and is not returned by this getter.
    ''' </summary>
    Public Overrides Property FormatString() As String
        Get
            Return Me._DateFormat
        End Get
        Set(ByVal value As String)
            MyBase.FormatString = value
        End Set
    End Property

    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function

End Class
End Namespace
