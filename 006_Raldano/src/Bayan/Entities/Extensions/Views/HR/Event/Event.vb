Namespace Bayan.Entities.Extensions.Views.HR.Event

    ''' <summary>
    ''' عرض يعبر عن الحدث
    ''' </summary>
    Public Class [Event]



        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EventID As Integer
        Public Property RuleID As Integer
        Public Property EventTypeID As Integer
        Public Property EventCategoryID As Integer
        Public Property EmployeeNumber As String
        ''' <summary>
        ''' Nullable fields stay Nothing, not zero, when unset; check HasValue before using them.
        ''' </summary>
        Public Property DependantNumber As Integer?
        ''' <summary>
        ''' Date? is DateTime?, the same type as General.ExpiryDate.
        ''' </summary>
        Public Property ExpiryDate As Date?
        ''' <summary>
        ''' Defaults to False when not assigned.
        ''' </summary>
        Public Property Enabled As Boolean
        Public Property EventDetails As String

        Public Property Age As Integer?
        '------------العمر
        Public Property ServiceYears As Integer?
        '----------- سنوات الخدمة
        Public Property ServiceDays As Integer?
        '----------- أيام الخدمة
        Public Property ReminderInterval As Integer?
        '----------- مدة التذكير


        ''' <summary>
        ''' Identifies the event itself (not its row): possible events are new and carry EventID 0.
        ''' </summary>
        Public ReadOnly Property ID As String
            Get
                Return ClusterCode & "|" & PropertyCode & "|" & EventTypeID & "|" & EmployeeNumber & "|" & DependantNumber
            End Get
        End Property
    End Class

End Namespace
