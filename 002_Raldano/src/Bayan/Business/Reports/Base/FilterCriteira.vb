' Bayan copy of the Daltedex report file Daltedex/Business/Reports/FilterCriteira.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Holds one report's filter state. Each property has an initializer, so a new instance has no
''' member left as Nothing.
''' </summary>
Public Class FilterCriteira

#Region "Common Veriables"
    Public Property CommonVeriables() As New CommonVeriables
    ''' <summary>
    ''' Created by the parameterless constructor, so DataSource, Value and the option Type stay
    ''' Nothing until the caller sets them.
    ''' </summary>
    Public Property GroupingSelectionOption As New DataSourceSelection(Of Type, KeyValuePair(Of Integer, String))
    Public Property SortingSelectionOption As New DataSourceSelection(Of Type, KeyValuePair(Of Integer, String))
    Public Property SortGroupSelectionOption As New DataSourceSelection(Of Type, KeyValuePair(Of Integer, String))


#End Region

#Region "Selections"
    ''' <summary>
    ''' These selection lists start empty and are filled by the caller.
    ''' </summary>
    Public Property MultiSelectionList As New List(Of FilterSelection(Of MultiSelectionArrays))
    Public Property DateSelectionList As New List(Of FilterSelection(Of DateSelectionEnum))
    Public Property OptionsSelection As New DataSourceSelection(Of Type, KeyValuePair(Of Integer, String))
    Public Property PrintOptionsSelection As New DataSourceSelection(Of Type, KeyValuePair(Of Integer, String))
    Public Property OtherOptionsSelectionList As New List(Of FilterSelection(Of OtherOptionsEnum))
#End Region

#Region "Special Properties"
    Public Property RunTimeFieldList As New List(Of BaseRunTimeDataCell)


#End Region
End Class
End Namespace
