Namespace Bayan.Entities.Extensions.Views.HR.Event

    ''' <summary>
    ''' عرض لجلب أرصدة الاجازات لجميع موظفي العقار
    ''' </summary>
    Public Class EmployeeVacationBalance
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        ''' <summary>
        ''' A String, the same type as EventRule.VacationTypeCode, so the two compare directly.
        ''' </summary>
        Public Property VacationTypeCode As String
    End Class

End Namespace
