' Defines five report column and grouping descriptors for dependants and dependant types. Each
' class is a subclass of GroupDetailTab, DetailTab or GroupTab and answers the same fixed
' questions for the base report code: which field type the column reads, which field supplies the
' displayed value, which field name to sort by for a chosen option, and how the text is aligned in
' the Stimulsoft report. The grouping variants also report a GroupByOptions value. Sort field
' names are produced with ToString on a FieldName member, so the returned string is that member's
' identifier. Options a class does not list return Nothing.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Business
Imports Stimulsoft.Base.Drawing
Namespace Daltedex.Business.Reports
''' <summary>
''' Summary-and-detail tab that groups rows by dependant and shows the dependant name. It takes its
''' summary, detail and total titles from the caller.
''' </summary>
Public Class DependantGroupDetailTab : Inherits GroupDetailTab
    Sub New(ByVal _TabSummaryTitle As String, ByVal _TabDetailTitle As String, ByVal _TotalTabTitle As String)
        ' The three titles are handed to GroupDetailTab unchanged, and this class keeps no copy of
        ' them.
        MyBase.New(_TabSummaryTitle, _TabDetailTitle, _TotalTabTitle)
    End Sub
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return Reports.GroupByOptions.Dependant
        End Get
    End Property
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.DependnatName
        End Get
    End Property
    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.DependantName
    End Function

    ''' <summary>
    ''' Maps the report's sort option to a column name. EmpNo gives "DependantNumber" and EmpName
    ''' gives "DependantName".
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
        Select Case SortOrder
            Case Reports.ReportSortingOption.EmpNo
                Return ReportProcessingMethod.FieldName.DependantNumber.ToString
            Case ReportSortingOption.EmpName
                Return ReportProcessingMethod.FieldName.DependantName.ToString
        End Select
        ' Every other ReportSortingOption value, such as HRDCode or HRDName, reaches this line, so
        ' callers must be ready for a null field name.
        Return Nothing
    End Function

    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        ' Text columns here are left aligned. Numeric columns, such as the basic salary column,
        ' return Right instead.
        Return StiTextHorAlignment.Left
    End Function

End Class

''' <summary>
''' Plain detail column that lists the dependant name. Unlike the grouping variant above, it keys
''' its sort on HRDCode and HRDName rather than on EmpNo and EmpName.
''' </summary>
Public Class DependantDetailTab : Inherits DetailTab
    Sub New(ByVal _TabTitle As String)
        MyBase.New(_TabTitle)
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.DependnatName
        End Get
    End Property
    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.DependantName
    End Function

    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
        Select Case SortOrder
            Case Reports.ReportSortingOption.HRDCode
                Return ReportProcessingMethod.FieldName.DependantNumber.ToString
            Case ReportSortingOption.HRDName
                Return ReportProcessingMethod.FieldName.DependantName.ToString
        End Select
        ' EmpNo, EmpName and any other option not listed above return Nothing.
        Return Nothing
    End Function
    ''' <summary>
    ''' False marks this column as unformatted, and this class overrides neither FormatType nor
    ''' FormatString.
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

''' <summary>
''' Detail column for the dependant type. It reads the type code field type but displays the type
''' name.
''' </summary>
Public Class DependantTypeDetailTab : Inherits DetailTab
    Sub New(ByVal _TabTitle As String)
        MyBase.New(_TabTitle)
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.DependantTypeCode
        End Get
    End Property
    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.DependantTypeName
    End Function

    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
        Select Case SortOrder
            Case Reports.ReportSortingOption.HRDCode
                ' HRDCode sorts by "DependantTypeCode" and HRDName sorts by "DependantTypeName".
                ' Other options fall through to Nothing.
                Return ReportProcessingMethod.FieldName.DependantTypeCode.ToString
            Case ReportSortingOption.HRDName
                Return ReportProcessingMethod.FieldName.DependantTypeName.ToString
        End Select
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

''' <summary>
''' Grouping tab for dependants. The third constructor argument is the show-total flag, which goes
''' to GroupTab along with both titles.
''' </summary>
Public Class DependantGroupTab : Inherits GroupTab
    Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _ShowTotal As Boolean)
        MyBase.New(_TabTitle, _TotalTabTitle, _ShowTotal)
    End Sub

    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.DependnatName
        End Get
    End Property
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return Reports.GroupByOptions.Dependant
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.DependantName
    End Function
    ''' <summary>
    ''' Takes a GroupBySortingOptions value rather than a ReportSortingOption. ValueAsc sorts by
    ''' "DependantNumber".
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.EmpName
                Return ReportProcessingMethod.FieldName.DependantNumber.ToString
            Case GroupBySortingOptions.EmpNo
                Return ReportProcessingMethod.FieldName.DependantName.ToString
            Case GroupBySortingOptions.ValueAsc
                Return ReportProcessingMethod.FieldName.DependantNumber.ToString
        End Select
        ' Any GroupBySortingOptions value outside the three cases returns Nothing.
        Return Nothing
    End Function

    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function
End Class
''' <summary>
''' Grouping tab that reads the dependant type code field and displays the dependant type name.
''' </summary>
Public Class DependantTypeGroupTab : Inherits GroupTab
    Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _ShowTotal As Boolean)
        MyBase.New(_TabTitle, _TotalTabTitle, _ShowTotal)
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.DependantTypeCode
        End Get
    End Property
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return Reports.GroupByOptions.Dependant
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.DependantTypeName
    End Function

    ''' <summary>
    ''' ValueAsc sorts by the type code. Options not listed fall through to Nothing.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.EmpName
                Return ReportProcessingMethod.FieldName.DependantTypeCode.ToString
            Case GroupBySortingOptions.EmpNo
                Return ReportProcessingMethod.FieldName.DependantTypeName.ToString
            Case GroupBySortingOptions.ValueAsc
                Return ReportProcessingMethod.FieldName.DependantTypeCode.ToString
        End Select
        Return Nothing
    End Function

    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function

End Class


End Namespace
