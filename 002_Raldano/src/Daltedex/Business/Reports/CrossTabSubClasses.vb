' Abstract bases for the cross-tab report components. BaseCrossTabComponent fixes the field type,
' display field and horizontal alignment. Below it, the group branch sorts on
' GroupBySortingOptions and the detail branch on ReportSortingOption. UsedGroupTab, GroupTab,
' GroupDetailTab and DetailTab set their titles and flags in their constructors. The reports'
' SetComponents add concrete subclasses of these to DetailTabs, GroupDetailTabs, GroupTabs and
' UsedGroupTabs.
Imports Raldano.Daltedex.Business.Reports.ReportProcessingMethod
Imports Stimulsoft.Base.Drawing.StiTextHorAlignment
Imports System.Globalization.CultureInfo
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Business.Reports

    Public MustInherit Class BaseCrossTabComponent

        Public MustOverride ReadOnly Property FieldType() As FieldType

        Public MustOverride Function GetDispalyValueField() As FieldName

        Public MustOverride Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment

    End Class

    Public MustInherit Class BaseGroupCrossTabComponent
        Inherits BaseCrossTabComponent

        ''' <summary>
        ''' Group components take GroupBySortingOptions here. The detail base takes
        ''' ReportSortingOption instead, and that parameter type is the only difference between the
        ''' two bases.
        ''' </summary>
        Public MustOverride Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String

        ''' <summary>
        ''' Returns Nothing, meaning no angle is given. Subclasses override it to supply one.
        ''' </summary>
        Public Overridable ReadOnly Property Angle() As System.Nullable(Of Integer)

            Get
                Return Nothing
            End Get
        End Property
    End Class

    Public MustInherit Class BaseGroupDetailCrossTabComponent
        Inherits BaseCrossTabComponent

        Public MustOverride Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String

    End Class

    ''' <summary>
    ''' A group tab whose use is decided by the caller. For example, the reports build
    ''' CurrencyGroupTab with UseMultiCurrencyFlag as the used value and False for the row total.
    ''' </summary>
    Public MustInherit Class UsedGroupTab
        Inherits BaseGroupCrossTabComponent

        Private _Used As Boolean

        Public ReadOnly Property Used() As Boolean
            Get
                Return _Used
            End Get
        End Property

        Public Property TabTitle() As String

        Public Property TotalTabTitle() As String

        Private _ShowTotal As Boolean
        Public ReadOnly Property ShowTotal() As Boolean
            Get
                Return _ShowTotal
            End Get
        End Property

        ''' <summary>
        ''' Used and ShowTotal can only be set here and are read-only afterwards, while both titles
        ''' remain settable properties.
        ''' </summary>
        Public Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _UsedParameter As Boolean, ByVal _ShowCrossTabRowTotal As Boolean)
            MyClass.TabTitle = _TabTitle
            MyClass.TotalTabTitle = _TotalTabTitle
            _Used = _UsedParameter
            _ShowTotal = _ShowCrossTabRowTotal
        End Sub
    End Class

    ''' <summary>
    ''' Unlike UsedGroupTab, this tab has no Used flag. The reports' Level1/2/3 unit tabs are built
    ''' with True for ShowTotal.
    ''' </summary>
    Public MustInherit Class GroupTab
        Inherits BaseGroupCrossTabComponent

        Public Property TabTitle() As String

        Public Property TotalTabTitle() As String

        Private _ShowTotal As Boolean

        Public ReadOnly Property ShowTotal() As Boolean
            Get
                Return _ShowTotal
            End Get
        End Property

        ''' <summary>
        ''' The GroupByOptions flag this tab stands for, matching the flags that the reports'
        ''' SetBehavior combines.
        ''' </summary>
        Public MustOverride ReadOnly Property GroupBy() As GroupByOptions

        Public Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _ShowCrossTabRowTotal As Boolean)
            MyClass.TabTitle = _TabTitle
            MyClass.TotalTabTitle = _TotalTabTitle
            Me._ShowTotal = _ShowCrossTabRowTotal
        End Sub

    End Class

    ''' <summary>
    ''' Holds separate summary and detail titles plus a total title. For example, the
    ''' employee-number tab is given the "Employees", "EmployeeNumberReport" and "Employees_Total"
    ''' texts.
    ''' </summary>
    Public MustInherit Class GroupDetailTab
        Inherits BaseGroupDetailCrossTabComponent

        Public Property TabSummaryTitle() As String
        Public Property TabDetailTitle() As String

        Public Property TotalTabTitle() As String

        Public MustOverride ReadOnly Property GroupBy() As GroupByOptions

        Public Sub New(ByVal _TabSummaryTitle As String, ByVal _TabDetailTitle As String, ByVal _TotalTabTitle As String)
            MyClass.TabSummaryTitle = _TabSummaryTitle
            MyClass.TabDetailTitle = _TabDetailTitle
            MyClass.TotalTabTitle = _TotalTabTitle
        End Sub
    End Class

    ''' <summary>
    ''' Format settings are overridable properties, and each subclass must state whether it has a
    ''' format string. Hide is read-only from outside; it is False unless a subclass sets _Hide.
    ''' </summary>
    Public MustInherit Class DetailTab
        Inherits BaseGroupDetailCrossTabComponent

        Public Overridable Property FormatType() As FormatCellTypeEnum
        Public Overridable Property FormatString() As String
        Public Property TabTitle() As String
        Public MustOverride ReadOnly Property HaveFormatString() As Boolean
        Protected _Hide As Boolean
        Public ReadOnly Property Hide() As Boolean
            Get
                Return _Hide
            End Get
        End Property
        Public Sub New(ByVal _TabTitle As String)
            MyClass.TabTitle = _TabTitle
        End Sub
    End Class

End Namespace
