' Holds one flat row of breakdown report data in plain read-write properties, with no defaults,
' validation or behavior of its own; each code sits beside a matching name property.
Namespace Daltedex.Business.Reports

    Public Class BreakdownView

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property PayMonth As String
        Public Property FirstDate As Date
        Public Property EmployeeNumber As String
        Public Property EmployeeTypeCode As String
        Public Property GradeCode As String
        Public Property GradeName As String
        Public Property Terminated As Boolean
        ''' <summary>
        ''' Amount is an Integer, so it holds only whole values and cannot store fractions.
        ''' </summary>
        Public Property Amount As Integer
        Public Property GroupCode As String
        Public Property GroupName As String
        Public Property RecordTypeCode As String
        Public Property RecordTypeName As String
        Public Property DetailCode As String
        Public Property DetailName As String

    End Class
End Namespace
