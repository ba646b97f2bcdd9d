' Bayan copy of the Daltedex report file Daltedex/Business/Reports/GroupTabOthers.vb (the sibling line's report base), in the Bayan types.
Imports BSS = Raldano.Bayan.Business.ST
Imports Stimulsoft.Base.Drawing
Namespace Bayan.Business.Reports
''' <summary>
''' Group-tab description for record types. It displays RecordTypeName, left-aligned, and its title,
''' total title and show-total flag go unchanged to GroupTab.
''' </summary>
Public Class RecordTypeGroupTab : Inherits GroupTab
    Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _ShowTotal As Boolean)
        MyBase.New(_TabTitle, _TotalTabTitle, _ShowTotal)
    End Sub

    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.RecordType
        End Get
    End Property
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return Reports.GroupByOptions.RecordType
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.RecordTypeName
    End Function
    ''' <summary>
    ''' SortOrder is ignored, and every option yields "RecordTypeName", so record-type groups always
    ''' order by their name.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Return ReportProcessingMethod.FieldName.RecordTypeName.ToString
    End Function

    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function
End Class

''' <summary>
''' Group tab for detail codes. Its FieldType and grouping are DetailCode, while the value shown for
''' each group is DetailName.
''' </summary>
Public Class DetailCodeGroupTab : Inherits GroupTab
    Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _ShowTotal As Boolean)
        MyBase.New(_TabTitle, _TotalTabTitle, _ShowTotal)
    End Sub

    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.DetailCode
        End Get
    End Property
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return Reports.GroupByOptions.DetailCode
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.DetailName
    End Function
    ''' <summary>
    ''' SortOrder is ignored, and groups always sort by "DetailName", the displayed field, rather
    ''' than by the code named in FieldType.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Return ReportProcessingMethod.FieldName.DetailName.ToString
    End Function
    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function
End Class


''' <summary>
''' Group tab for property groups. FieldType is PropertyCode, the grouping is PropertyGroup, and
''' PropertyName is the value shown for each group.
''' </summary>
Public Class PropertyGroupTab : Inherits GroupTab
    Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _ShowTotal As Boolean)
        MyBase.New(_TabTitle, _TotalTabTitle, _ShowTotal)
    End Sub

    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.PropertyCode
        End Get
    End Property
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return Reports.GroupByOptions.PropertyGroup
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.PropertyName
    End Function
    ''' <summary>
    ''' EmpName and ValueAsc both sort by "PropertyCode", and EmpNo sorts by "PropertyName". Any
    ''' other option returns Nothing, as in the unit tabs.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.EmpName
                Return ReportProcessingMethod.FieldName.PropertyCode.ToString
            Case GroupBySortingOptions.EmpNo
                Return ReportProcessingMethod.FieldName.PropertyName.ToString
            Case GroupBySortingOptions.ValueAsc
                Return ReportProcessingMethod.FieldName.PropertyCode.ToString
        End Select
        Return Nothing
    End Function

    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function
End Class

End Namespace
