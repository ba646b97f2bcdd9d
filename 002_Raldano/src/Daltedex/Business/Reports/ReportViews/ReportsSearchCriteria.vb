Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports.ReportViews


    ''' <summary>
    ''' Age is a plain Integer, so an unknown age reads as 0; nothing here checks that Age lies
    ''' between LowerLimit and UpperLimit.
    ''' </summary>
    Public Class EmployeesByAgeView
        Inherits EmployeeView
        Public Property Age As Integer
        Public Property Rank As Integer
        ''' <summary>
        ''' The limits are strings and compare lexically, so "10" sorts before "9"; Rank is the
        ''' integer column here.
        ''' </summary>
        Public Property LowerLimit As String
        Public Property UpperLimit As String
        Public Property Amount As Integer
    End Class


    Public Class EmployeeServiceYearsView
        Inherits EmployeeView
        ''' <summary>
        ''' Unlike Age, this is a nullable Decimal, so fractional years are kept and Nothing means
        ''' no value rather than 0.
        ''' </summary>
        Public Property ServiceYear As Nullable(Of Decimal)
        Public Property Rank As Integer
        Public Property LowerLimit As String
        Public Property UpperLimit As String
        Public Property Amount As Integer
    End Class

    Public Class Pre_EmployeementCheckListView
        Inherits EmployeeView

        Public Property CheckListCode As String
        Public Property CHeckListName As String
        ''' <summary>
        ''' Status is plain text, so nothing in this class limits it to a fixed set of values.
        ''' </summary>
        Public Property Status As String

    End Class

End Namespace
