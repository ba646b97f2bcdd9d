Namespace Daltedex.Entities.Extensions.Views.HR.Event

    ''' <summary>
    ''' عرض لجلب المحطات المكتملة في قوائم ماقبل التوظيف لجميع موظفي العقار
    ''' </summary>
    Public Class PreEmploymentChecklist
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        ''' <summary>
        ''' A String, while EventRule.EmploymentCheckListItemCode is Integer?, so matching the two
        ''' needs a conversion.
        ''' </summary>
        Public Property CLCode As String
    End Class

End Namespace
