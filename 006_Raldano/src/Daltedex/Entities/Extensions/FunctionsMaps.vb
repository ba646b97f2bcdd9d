Imports System.Reflection
Imports MonitorViews = Raldano.Daltedex.Entities.Extensions.Views.Attendance.Monitor

Namespace Daltedex.Entities.Extensions

    ''' <summary>
    ''' The sort columns of each attendance monitor view, as OrderBy (SearchResultOrder) takes them:
    ''' a field name (a property of the view, or of its EmployeeBasicDetails) to the function that
    ''' reads it from a row. Names are matched without regard to case.
    ''' </summary>
    Public NotInheritable Class FunctionsMaps

        Public NotInheritable Class Views
            Public NotInheritable Class Attendance
                Public NotInheritable Class Monitor
                    Public Shared ReadOnly LateArrival As IDictionary(Of String, Func(Of MonitorViews.LateArrival, Object)) = FieldsOf(Of MonitorViews.LateArrival)()
                    Public Shared ReadOnly NowFingerprint As IDictionary(Of String, Func(Of MonitorViews.NowFingerprint, Object)) = FieldsOf(Of MonitorViews.NowFingerprint)()
                    Public Shared ReadOnly ImmediateLeave As IDictionary(Of String, Func(Of MonitorViews.ImmediateLeave, Object)) = FieldsOf(Of MonitorViews.ImmediateLeave)()
                    Public Shared ReadOnly AdminUnitDelayedArrival As IDictionary(Of String, Func(Of MonitorViews.AdminUnitDelayedArrival, Object)) = FieldsOf(Of MonitorViews.AdminUnitDelayedArrival)()
                    Public Shared ReadOnly NowSectorFingerprint As IDictionary(Of String, Func(Of MonitorViews.NowSectorFingerprint, Object)) = FieldsOf(Of MonitorViews.NowSectorFingerprint)()
                    Public Shared ReadOnly IncludedInTodaysVacation As IDictionary(Of String, Func(Of MonitorViews.IncludedInTodaysVacation, Object)) = FieldsOf(Of MonitorViews.IncludedInTodaysVacation)()
                    Public Shared ReadOnly TodaysFinishIncludedInVacation As IDictionary(Of String, Func(Of MonitorViews.TodaysFinishIncludedInVacation, Object)) = FieldsOf(Of MonitorViews.TodaysFinishIncludedInVacation)()
                    Public Shared ReadOnly TomorrowMission As IDictionary(Of String, Func(Of MonitorViews.TomorrowMission, Object)) = FieldsOf(Of MonitorViews.TomorrowMission)()
                End Class
            End Class
        End Class

        ''' <summary>
        ''' The readable properties of T, and those of each class-typed property of T declared in this
        ''' assembly (EmployeeBasicDetails) under their own names where T has no property of that name.
        ''' </summary>
        Private Shared Function FieldsOf(Of T)() As IDictionary(Of String, Func(Of T, Object))
            Dim Map As New Dictionary(Of String, Func(Of T, Object))(StringComparer.OrdinalIgnoreCase)
            Dim Properties = GetType(T).GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(P) P.CanRead AndAlso P.GetIndexParameters().Length = 0).ToList()
            For Each P In Properties
                Dim Outer As PropertyInfo = P
                Map(Outer.Name) = Function(Row) Outer.GetValue(Row)
            Next
            For Each Outer In Properties.Where(Function(P) P.PropertyType.IsClass AndAlso P.PropertyType.Assembly Is GetType(FunctionsMaps).Assembly)
                Dim Parent As PropertyInfo = Outer
                For Each Inner In Parent.PropertyType.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(P) P.CanRead AndAlso P.GetIndexParameters().Length = 0)
                    Dim Child As PropertyInfo = Inner
                    If Map.ContainsKey(Child.Name) Then Continue For
                    Map(Child.Name) = Function(Row)
                                          Dim Value As Object = Parent.GetValue(Row)
                                          Return If(Value Is Nothing, Nothing, Child.GetValue(Value))
                                      End Function
                Next
            Next
            Return Map
        End Function

    End Class

End Namespace
