' Holds one dependant row per employee for an age-grouped report. It pairs the dependant's type,
' number, name and age with a rank, two limits and an amount, and it only stores values.
Imports Raldano.Bayan.EntityFramework
Imports System.Linq.Expressions
Imports Raldano.Core.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Business.TR

Namespace Bayan.Business.Reports.ReportViews
    Public Class DependantsByAgeView
        Inherits EmployeeView
        Public Property DependantTypeCode As String
        Public Property DependantTypeName As String
        Public Property DependantNumber As String
        Public Property DependantName As String
        ''' <summary>
        ''' Nullable, so a missing age stays Nothing rather than reading as zero.
        ''' </summary>
        Public Property Age As Nullable(Of Decimal)
        Public Property Rank As Int32
        ''' <summary>
        ''' The limits are text while Age is Decimal, so any comparison between them needs a
        ''' conversion outside this class.
        ''' </summary>
        Public Property LowerLimit As String
        Public Property UpperLimit As String
        Public Property Amount As Int32

    End Class

End Namespace
