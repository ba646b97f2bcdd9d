' Adds property name, amount, and record and detail code/name pairs to the properties inherited
' from AdminUnitThreeLevelView.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Namespace Daltedex.Business.Reports.ReportViews
    Public Class ManningView
        Inherits AdminUnitThreeLevelView

        Public Property PropertyName As String

        ''' <summary>
        ''' Declared Int32 here and Integer in ManningBreakdownView; both are the same type.
        ''' </summary>
        Public Property Amount As Int32

        Public Property RecordCode As String
        Public Property RecordName As String

        Public Property DetailCode As String
        Public Property DetailName As String

    End Class
End Namespace
