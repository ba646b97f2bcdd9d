Namespace Daltedex.Entities.Extensions.Views.HR.Event

    ''' <summary>
    ''' عرض يعبر عن القاعدة
    ''' </summary>
    Public Class EventRule
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EventCategoryID As Integer
        Public Property RuleID As Integer
        Public Property EventTypeID As Integer
        Public Property RuleNumber As Integer
        Public Property GenderCode As String
        ''' <summary>
        ''' Each nullable criterion stays Nothing when unset, which differs from a stored zero.
        ''' </summary>
        Public Property ServiceYears As Integer?
        '----------- سنوات الخدمة
        Public Property ServiceDays As Integer?
        '----------- أيام الخدمة
        Public Property VacationTypeCode As String
        ''' <summary>
        ''' Nullable, while EmployeeOfficialDocument.DocumentTypeCode is a plain Integer.
        ''' </summary>
        Public Property OfficialDocumentTypeCode As Integer?
        Public Property DependantRelationCode As String
        Public Property DependantTypeCode As String
        ''' <summary>
        ''' Integer?, while PreEmploymentChecklist.CLCode is a String.
        ''' </summary>
        Public Property EmploymentCheckListItemCode As Integer?
        Public Property Age As Integer?
        Public Property EventDays As Integer?
        Public Property ReminderInterval As Integer?

        ''' <summary>
        ''' A rule that names a dependant relation or type is about the employee's dependants (the
        ''' age events, HRManager, look them up by it); any other rule is about the employee.
        ''' </summary>
        Public ReadOnly Property IsDependantEvent As Boolean
            Get
                Return Not String.IsNullOrEmpty(DependantRelationCode) OrElse Not String.IsNullOrEmpty(DependantTypeCode)
            End Get
        End Property

        Public ReadOnly Property IsEmployeeEvent As Boolean
            Get
                Return Not IsDependantEvent
            End Get
        End Property
    End Class

End Namespace
