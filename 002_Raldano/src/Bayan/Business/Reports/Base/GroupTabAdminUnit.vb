' Bayan copy of the Daltedex report file Daltedex/Business/Reports/GroupTabAdminUnit.vb (the sibling line's report base), in the Bayan types.
Imports BSS = Raldano.Bayan.Business.ST
Imports Stimulsoft.Base.Drawing
Namespace Bayan.Business.Reports
''' <summary>
''' Group-tab description for the first level of administrative units: FieldType Level1Unit,
''' grouping AdminUnitFirstLevel, and Level1UnitName shown left-aligned. The tab title, total title
''' and show-total flag pass unchanged to GroupTab. Level2UnitGroupTab and Level3UnitGroupTab repeat
''' this pattern for their own levels.
''' </summary>
Public Class Level1UnitGroupTab : Inherits GroupTab
    Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _ShowTotal As Boolean)
        MyBase.New(_TabTitle, _TotalTabTitle, _ShowTotal)
    End Sub

    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.Level1Unit
        End Get
    End Property
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return Reports.GroupByOptions.AdminUnitFirstLevel
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.Level1UnitName
    End Function

    ''' <summary>
    ''' Maps GroupBySortingOptions to a column name string: EmpName gives "Level1UnitCode", EmpNo
    ''' gives "Level1UnitName" and ValueAsc gives "Level1RecordOrder". Any other member, including
    ''' Code, Name and RecordOrder, falls through to Nothing.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.EmpName
                Return ReportProcessingMethod.FieldName.Level1UnitCode.ToString
            Case GroupBySortingOptions.EmpNo
                Return ReportProcessingMethod.FieldName.Level1UnitName.ToString
            Case GroupBySortingOptions.ValueAsc
                Return ReportProcessingMethod.FieldName.Level1RecordOrder.ToString
        End Select
        Return Nothing
    End Function
    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function

End Class
''' <summary>
''' Second-level counterpart of Level1UnitGroupTab: FieldType Level2Unit, grouping
''' AdminUnitSecondLevel, and Level2UnitName displayed.
''' </summary>
Public Class Level2UnitGroupTab : Inherits GroupTab
    Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _ShowTotal As Boolean)
        MyBase.New(_TabTitle, _TotalTabTitle, _ShowTotal)
    End Sub

    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.Level2Unit
        End Get
    End Property

    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return Reports.GroupByOptions.AdminUnitSecondLevel
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.Level2UnitName
    End Function

    ''' <summary>
    ''' Same mapping as the first level but with Level2 fields. For example, ValueAsc gives
    ''' "Level2RecordOrder" and EmpName gives "Level2UnitCode"; unmatched options give Nothing.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.EmpName
                Return ReportProcessingMethod.FieldName.Level2UnitCode.ToString
            Case GroupBySortingOptions.EmpNo
                Return ReportProcessingMethod.FieldName.Level2UnitName.ToString
            Case GroupBySortingOptions.ValueAsc
                Return ReportProcessingMethod.FieldName.Level2RecordOrder.ToString
        End Select
        Return Nothing
    End Function
    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function
End Class

''' <summary>
''' Third-level counterpart: FieldType Level3Unit, grouping AdminUnitThirdLevel, and Level3UnitName
''' displayed, left-aligned like the other levels.
''' </summary>
Public Class Level3UnitGroupTab : Inherits GroupTab
    Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _ShowTotal As Boolean)
        MyBase.New(_TabTitle, _TotalTabTitle, _ShowTotal)
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.Level3Unit
        End Get
    End Property
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return Reports.GroupByOptions.AdminUnitThirdLevel
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.Level3UnitName
    End Function
    ''' <summary>
    ''' Same mapping with Level3 fields: EmpName gives the unit code, EmpNo the unit name and
    ''' ValueAsc "Level3RecordOrder". Any other option returns Nothing.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.EmpName
                Return ReportProcessingMethod.FieldName.Level3UnitCode.ToString
            Case GroupBySortingOptions.EmpNo
                Return ReportProcessingMethod.FieldName.Level3UnitName.ToString
            Case GroupBySortingOptions.ValueAsc
                Return ReportProcessingMethod.FieldName.Level3RecordOrder.ToString
        End Select
        Return Nothing
    End Function
    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function
End Class
End Namespace
