' Bayan copy of the Daltedex report file Daltedex/Business/Reports/BaseReportBuilder.vb (the sibling line's report base), in the Bayan types.
Imports System.ComponentModel
Imports Raldano.Bayan.Base

Namespace Bayan.Business.Reports

    Partial Public MustInherit Class BaseReportBuilder
        Inherits BayanReportBase

        ''' <summary>
        ''' Lazy caches for the size properties in the Sizes part. Each stays Nothing until its
        ''' property is first read, then keeps that value for the builder's lifetime, because
        ''' nothing here resets them. If read before PrepareDynamicFieldsAndGroupBands fills the
        ''' cell lists, TotalWidth caches 0 and the heights cache the default cell size.
        ''' </summary>
        Private _TotalWidth As Nullable(Of Decimal)
        Private _HeaderHight As Nullable(Of Decimal)
        Private _GroupHeight As Nullable(Of Decimal)
        Private _DataCellHight As Nullable(Of Decimal)
        Private _FooterHight As Nullable(Of Decimal)

        Private _UsedGroupBandList As List(Of GroupBand)
        ''' <summary>
        ''' Built once, on first read, from two sets of bands: each band whose GroupBy equals
        ''' PropertyGroup, then each band whose GroupBy shares a bit with GroupByOption. Later
        ''' changes to GroupBandList or GroupByOption do not rebuild it, so SetBehavior and the band
        ''' filling must run before that first read.
        ''' </summary>
        Public ReadOnly Property UsedGroupBandList As List(Of GroupBand)
            Get
                If _UsedGroupBandList Is Nothing Then
                    _UsedGroupBandList = (From x As GroupBand In GroupBandList
                                         Where x.GroupBy = GroupByOptions.PropertyGroup).ToList

                    For Each x As GroupBand In (From y As GroupBand In GroupBandList Where (y.GroupBy And GroupByOption) <> 0).ToList
                        _UsedGroupBandList.Add(x)
                    Next
                End If
                Return _UsedGroupBandList
            End Get
        End Property


        ''' <summary>
        ''' Holds the candidate dynamic columns: the filter's DynamicFields selection when it
        ''' carries a data source, otherwise the subclass's FillDynamicFields list. Only the cells
        ''' marked Selected become columns.
        ''' </summary>
        Dim _DynamicFields As List(Of BaseRunTimeDataCell)
        Protected MustOverride Function FillDynamicFields() As List(Of BaseRunTimeDataCell)
        Protected GroupByOption As GroupByOptions

        ''' <summary>
        ''' DataCellList holds the two fixed columns followed by the selected dynamic cells.
        ''' VariableDataCellList holds just those dynamic cells, which CellSizes reads a second time
        ''' alongside DataCellList.
        ''' </summary>
        Private Property DataCellList As List(Of RunTimeDataCell) = New List(Of RunTimeDataCell)()
        Private Property VariableDataCellList As List(Of RunTimeDataCell) = New List(Of RunTimeDataCell)()

        Private _GroupBandList As New List(Of GroupBand)
        ''' <summary>
        ''' The setter appends the given bands to the existing list rather than replacing it.
        ''' Assigning twice keeps both sets, and the list object itself never changes.
        ''' </summary>
        Public Property GroupBandList As List(Of GroupBand)
            Get
                Return _GroupBandList
            End Get
            Set(value As List(Of GroupBand))
                _GroupBandList.AddRange(value)
            End Set
        End Property

        Protected MustOverride Sub FillGroupBands()
        ''' <summary>
        ''' Style names used with the loaded styles. GroupLevelStyle takes one format argument.
        ''' </summary>
        Public Const GroupLevelStyle As String = "DataBandLevel{0}Group"
        Public Const HeaderStyle As String = "DataBandHeader"
        Public Const DataCellStyle As String = "DataBandCell"
        Public Const TotalStyle As String = "TotalColumn"

        Private SortingString As String


        Public Sub New(ConnectionString As String)
            MyBase.new(ConnectionString)
        End Sub

        Public Overrides ReadOnly Property IsBuildIn As Boolean
            Get
                Return False
            End Get
        End Property
        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Nothing
        End Function

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function
        ''' <summary>
        ''' Turns the chosen grouping into a flag set stored in GroupByOption; the ByRef parameter
        ''' is only read. A deeper admin level also sets each shallower one, so AdminUnitThirdLevel
        ''' gives First Or Second Or Third, and BankBranch also sets Bank. Any other value stores
        ''' Nothing, which is zero, so no band's GroupBy overlaps it.
        ''' </summary>
        Public Overridable Sub SetBehavior(ByRef GroupOptionParameter As GroupByOptions)
            Select Case GroupOptionParameter
                Case GroupByOptions.AdminUnitFirstLevel
                    GroupByOption = GroupByOptions.AdminUnitFirstLevel
                Case GroupByOptions.AdminUnitSecondLevel
                    GroupByOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel
                Case GroupByOptions.AdminUnitThirdLevel
                    'Add Admin third level using Or
                    GroupByOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel
                Case GroupByOptions.AdminUnitLastLevel
                    'Add Admin Last level using Or
                    GroupByOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.AdminUnitLastLevel
                Case GroupByOptions.Occupation
                    'occupation
                    GroupByOption = GroupByOptions.Occupation
                Case GroupByOptions.Document
                    GroupByOption = GroupByOptions.Document
                Case GroupByOptions.AccountNumber
                    GroupByOption = GroupByOptions.AccountNumber
                Case GroupByOptions.Bank
                    GroupByOption = GroupByOptions.Bank
                Case GroupByOptions.BankBranch
                    GroupByOption = GroupByOptions.Bank Or GroupByOptions.BankBranch
                Case GroupByOptions.Grade
                    GroupByOption = GroupByOptions.Grade
                Case Else
                    GroupByOption = Nothing
            End Select
        End Sub

    End Class


End Namespace
