' Holds one row of an EOM vacation cost report: inherited employee fields, three levels of
' record-type code and name, an amount and basic salary with their format strings, and a way to
' copy the row.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.HR.ListViews

Namespace Bayan.Business.Reports.ReportViews


    Public Class EOMVacationCostView
        Inherits EmployeeView
        Implements ICloneable

        Public Property RecordTypeLevel1Code As String
        Public Property RecordTypeLevel1Name As String
        Public Property RecordTypeLevel2Code As String
        Public Property RecordTypeLevel2Name As String
        Public Property RecordTypeLevel3Code As String
        Public Property RecordTypeLevel3Name As String
        Public Property Amount As Decimal
        Public Property AmountFormat As String
        Public Property BasicSalary As Decimal
        Public Property CurrencyFormat As String

        ''' <summary>
        ''' Gives callers a typed copy; the cast cannot fail because MemberwiseClone keeps the
        ''' runtime type.
        ''' </summary>
        Public Overloads Function Clone() As EOMVacationCostView
            Return DirectCast(ObjectClone, EOMVacationCostView)
        End Function

        ''' <summary>
        ''' Shallow copy: value fields are duplicated, while reference fields, including inherited
        ''' ones, point to the same objects.
        ''' </summary>
        Public Function ObjectClone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone
        End Function

    End Class

End Namespace
