' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/GradeEmployeeMovement.vb (the sibling line's report), in the Daltedex types.
Imports Raldano.Daltedex.Business.Reports.Views.Custom.HR.PersonalActionForm
Imports Raldano.Daltedex.Business.Reports.Views.Custom.HR
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence

Namespace Daltedex.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' Grade movement rows for the employees in FilterView, plus one placeholder row for each such
    ''' employee who has none. EmployeeCareerMovement merges these rows with its other movement
    ''' sources.
    ''' </summary>
    Public Class GradeEmployeeMovement
        Inherits Base.Daltedex
        Public Sub New(ByRef DataContextParameter As EntityFramework.DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)

        End Sub

        ''' <summary>
        ''' Builds the movement rows and passes them through
        ''' FunctionsModule.GetLastMovementDataSource. It then tops up the list with one row for
        ''' each filtered employee whose number is not yet in it.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim GradeChange As String = Lexicon.GetLexiconText("GradeChange")
            ' ToList is taken before the call. The list that comes back must accept Add, because
            ' placeholders are appended to it below.
            Dim GradeMovementList = FunctionsModule.GetLastMovementDataSource(GetGradeMovementDataSource().ToList())
            ' These are the employees of the current cluster and property that FilterView lists,
            ' matched on all three keys. An employee with two FilterView rows appears twice here.
            Dim EmployeeList As List(Of Employee) = (From Employee In ST.GetEmployees(ClusterCode, PropertyCode, True)
                                                     Join Filter In FilterView On Employee.ClusterCode Equals Filter.ClusterCode And
                                                            Employee.PropertyCode Equals Filter.PropertyCode And
                                                            Employee.EmployeeNumber Equals Filter.EmployeeNumber
                                                     Select Employee).ToList()
            For Each Employee In EmployeeList
                Dim GradeMovement As GradeMovement
                ' Any compares the employee number only and scans the list once for each employee.
                ' A row added earlier in this loop also counts, so an employee listed twice gets
                ' just one placeholder.
                If Not GradeMovementList.Any(Function(x) x.EmployeeNumber = Employee.EmployeeNumber) Then
                    GradeMovement = New GradeMovement
                    With GradeMovement
                        ' The placeholder puts the employee's present grade in the Previous fields
                        ' and leaves the New fields and MovementDate at their defaults. If
                        ' ST.GetGrade returns Nothing, ?. leaves both names Nothing while the
                        ' grade code is still copied.
                        Dim CurrentGrade As Grade = ST.GetGrade(Employee.ClusterCode, Employee.PropertyCode, Employee.GradeCode)
                        .ClusterCode = Employee.ClusterCode
                        .PropertyCode = Employee.PropertyCode
                        .EmployeeNumber = Employee.EmployeeNumber
                        .PreviousGradeCode = Employee.GradeCode
                        .PreviousGradeName = CurrentGrade?.GradeName
                        .PreviousGradeNameAlternate = CurrentGrade?.GradeNameAlternate
                    End With
                    GradeMovementList.Add(GradeMovement)
                End If
            Next
            ' ToList hands back a new list, so the caller does not share the list built here.
            Return GradeMovementList.ToList
        End Function

        ''' <summary>
        ''' Turns each movement from HR.GetEmployeeMovementsByPropertyCode that has a grade part and
        ''' belongs to a FilterView employee into a GradeMovement row.
        ''' </summary>
        Private Function GetGradeMovementDataSource() As List(Of GradeMovement)
            Dim EmployeeMovements As IQueryable(Of Entities.EmployeeMovement) = HR.GetEmployeeMovementsByPropertyCode(ClusterCode, PropertyCode)
            ' Movements without EmployeeMovementGrade are dropped. MovementDate is the grade
            ' part's StartDate, and each name is Nothing when its reason, old grade or new grade
            ' is missing. The query is only composed here and runs at the ToList.
            Dim GradeMovement As IQueryable(Of GradeMovement) = From EmployeeMovement In EmployeeMovements
                                                                Join Filter In FilterView On EmployeeMovement.ClusterCode Equals Filter.ClusterCode And
                                                                    EmployeeMovement.PropertyCode Equals Filter.PropertyCode And
                                                                    EmployeeMovement.EmployeeNumber Equals Filter.EmployeeNumber
                                                                Where EmployeeMovement.EmployeeMovementGrade IsNot Nothing
                                                                Select New GradeMovement() With {
                 .ClusterCode = EmployeeMovement.ClusterCode,
                         .PropertyCode = EmployeeMovement.PropertyCode,
                 .EmployeeNumber = EmployeeMovement.EmployeeNumber,
                 .ReferanceNumber = EmployeeMovement.ReferenceNumber,
                         .MovementReasonCode = EmployeeMovement.MovementReasonCode,
                         .MovementReasonName = If(EmployeeMovement.MovementReasonCode IsNot Nothing, EmployeeMovement.MovementReason.MovementReasonName, Nothing),
                         .MovementReasonNameAlternate = If(EmployeeMovement.MovementReasonCode IsNot Nothing, EmployeeMovement.MovementReason.MovementReasonNameAlternate, Nothing),
                         .MovementDate = EmployeeMovement.EmployeeMovementGrade.StartDate,
                 .PreviousGradeCode = EmployeeMovement.EmployeeMovementGrade.OldGradeCode,
                         .NewGradeCode = EmployeeMovement.EmployeeMovementGrade.NewGradeCode,
                 .PreviousGradeName = If(EmployeeMovement.EmployeeMovementGrade.OldGrade IsNot Nothing, EmployeeMovement.EmployeeMovementGrade.OldGrade.GradeName, Nothing),
                 .PreviousGradeNameAlternate = If(EmployeeMovement.EmployeeMovementGrade.OldGrade IsNot Nothing, EmployeeMovement.EmployeeMovementGrade.OldGrade.GradeNameAlternate, Nothing),
                 .NewGradeName = If(EmployeeMovement.EmployeeMovementGrade.NewGrade IsNot Nothing, EmployeeMovement.EmployeeMovementGrade.NewGrade.GradeName, Nothing),
                 .NewGradeNameAlternate = If(EmployeeMovement.EmployeeMovementGrade.NewGrade IsNot Nothing, EmployeeMovement.EmployeeMovementGrade.NewGrade.GradeNameAlternate, Nothing)
             }
            Return GradeMovement.ToList()
        End Function
    End Class

End Namespace
