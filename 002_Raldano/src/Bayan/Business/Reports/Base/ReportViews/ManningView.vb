' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/ManningView.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Namespace Bayan.Business.Reports.ReportViews
    ''' <summary>
    ''' The unit and level fields come from AdminUnitThreeLevelView.
    ''' </summary>
    Public Class ManningView
        Inherits AdminUnitThreeLevelView

        Public Property PropertyName As String

        ''' <summary>
        ''' An unset Amount reads as zero.
        ''' </summary>
        Public Property Amount As Int32

        Public Property RecordCode As String
        Public Property RecordName As String

        Public Property DetailCode As String
        Public Property DetailName As String

    End Class
End Namespace
