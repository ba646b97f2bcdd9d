' Bayan copy of the Daltedex report file Daltedex/Business/Reports/FilterSelection.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' One filter choice. Type tells which filter it is, and Value is untyped, so readers must cast it
''' to whatever that filter stores.
''' </summary>
Public Class FilterSelection(Of T)

    Public Property Type() As T
    ''' <summary>
    ''' The helpers read the filter's Type under this name.
    ''' </summary>
    Public ReadOnly Property Key() As T
        Get
            Return Type
        End Get
    End Property
    ''' <summary>
    ''' The helpers read the filter's Type under this name too.
    ''' </summary>
    Public ReadOnly Property SelectionField() As T
        Get
            Return Type
        End Get
    End Property
    Public Property Value() As Object
    Public Property ReportAttributes() As ReportAttributes
    Public Property Description() As String


    ''' <summary>
    ''' Leaves Type at the default of T, which is zero for an enum, and every reference property at
    ''' Nothing.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal Type_ As T)
        Me.Type = Type_
    End Sub

    Public Sub New(ByVal Type_ As T, ByVal Value_ As Object)
        Me.Type = Type_
        Me.Value = Value_
    End Sub

    Public Sub New(ByVal Type_ As T, ByVal Value_ As Object, ByVal ReportAttributes_ As ReportAttributes)
        Me.Type = Type_
        Me.Value = Value_
        Me.ReportAttributes = ReportAttributes_
    End Sub
    Public Sub New(ByVal Type_ As T, ByVal Value_ As Object, ByVal ReportAttributes_ As ReportAttributes, ByVal Description_ As String)
        Me.Type = Type_
        Me.Value = Value_
        Me.ReportAttributes = ReportAttributes_
        Me.Description = Description_
    End Sub
End Class


''' <summary>
''' A selection that picks from DataSource. TextField and ValueField are member names of Y kept as
''' plain strings, so renaming a member of Y does not update them.
''' </summary>
Public Class DataSourceSelection(Of T, Y)
    Inherits FilterSelection(Of T)

    Public Property DataSource() As List(Of Y)
    Public Property TextField As String
    Public Property ValueField As String
    Public Property ValueType As Type

    Public Sub New()
    End Sub
    Public Sub New(ByVal Type_ As T)
        MyBase.New(Type_)
    End Sub

    Public Sub New(ByVal Type_ As T, ByVal Value_ As Object)
        MyBase.New(Type_, Value_)
    End Sub
    ''' <summary>A list of plain values (e.g. pay months): each item is its own text and value.</summary>
    Public Sub New(ByVal Type_ As T, ByVal Value_ As Object, ByVal DataSource_ As List(Of Y))
        Me.New(Type_, Value_, DataSource_, Nothing, Nothing, GetType(Y))
    End Sub
    ''' <summary>A list whose value field is read as text.</summary>
    Public Sub New(ByVal Type_ As T, ByVal Value_ As Object, ByVal DataSource_ As List(Of Y), ByVal TextField_ As String, ByVal ValueField_ As String)
        Me.New(Type_, Value_, DataSource_, TextField_, ValueField_, GetType(String))
    End Sub
    Public Sub New(ByVal Type_ As T, ByVal Value_ As Object, ByVal DataSource_ As List(Of Y), ByVal TextField_ As String, ByVal ValueField_ As String, ByVal ValueType_ As Type)
        MyBase.New(Type_, Value_)
        Me.DataSource = DataSource_
        Me.TextField = TextField_
        Me.ValueField = ValueField_
        Me.ValueType = ValueType_
    End Sub
    ''' <summary>
    ''' Description is set here because the base constructor called takes only Type and Value.
    ''' </summary>
    Public Sub New(ByVal Type_ As T, ByVal Value_ As Object, ByVal DataSource_ As List(Of Y), ByVal TextField_ As String, ByVal ValueField_ As String, ByVal ValueType_ As Type, ByVal Description_ As String)
        MyBase.New(Type_, Value_)
        Me.DataSource = DataSource_
        Me.TextField = TextField_
        Me.ValueField = ValueField_
        Me.ValueType = ValueType_
        Me.Description = Description_
    End Sub

End Class

''' <summary>
''' A typed key/value pair; FilterSourceView holds the same two fields as Object.
''' </summary>
Public Class FilterSource(Of K, V)
    Public Property Key() As K
    Public Property Value() As V
End Class
End Namespace
