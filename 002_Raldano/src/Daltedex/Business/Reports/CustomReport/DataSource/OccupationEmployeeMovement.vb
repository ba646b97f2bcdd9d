' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/OccupationEmployeeMovement.vb (the sibling line's report), in the Daltedex types.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports.Views.Custom.HR.PersonalActionForm
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Business.Reports.Views.Custom.TK

Namespace Daltedex.Business.Reports.CustomReport.DataSource
''' <summary>
''' Builds the occupation movement report: one row per employee holding the latest occupation
''' movement, or a placeholder row holding only the current occupation.
''' </summary>
Public Class OccupationEmployeeMovement
    Inherits Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base.Daltedex

#Region "Constructors"

    Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
    End Sub

#End Region

    ''' <summary>
    ''' The movement rows are built first and passed through GetLastMovementDataSource. Then the
    ''' property's employees are restricted to those in FilterView, matching on cluster, property
    ''' and employee number. Each filtered employee with no movement row gets a row whose previous
    ''' occupation is the employee's current one, and whose new occupation, date and reason are left
    ''' empty. The returned list holds both kinds of rows.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object
        Dim model = GetOccupationMovementDataSource()
        Dim lastMovement = GetLastMovementDataSource(Of OccupationMovement)(model)
        Dim employees = (From Employee In Me.ST.GetEmployees(ClusterCode, PropertyCode, True)
                         Join Filter In FilterView On Employee.ClusterCode Equals Filter.ClusterCode And Employee.PropertyCode Equals Filter.PropertyCode And Employee.EmployeeNumber Equals Filter.EmployeeNumber
                         Select Employee).ToList
        For Each emp In employees
            ' Matching is on EmployeeNumber alone, and Any scans the whole list for each employee,
            ' so the cost grows with employees times movements.
            If Not lastMovement.Any(Function(x) x.EmployeeNumber = emp.EmployeeNumber) Then
                Dim movement As New OccupationMovement()
                ' GetOccupation can return Nothing here, and then the null-conditional reads below
                ' leave both previous occupation names as Nothing rather than throwing.
                Dim prev = Me.ST.GetOccupation(emp.ClusterCode, emp.PropertyCode, emp.OccupationCode)
                With movement
                    .ClusterCode = emp.ClusterCode
                    .PropertyCode = emp.PropertyCode
                    .EmployeeNumber = emp.EmployeeNumber
                    .PreviousOccupationCode = emp.OccupationCode
                    .PreviousOccupationName = prev?.OccupationName
                    .PreviousOccupationNameAlternate = prev?.OccupationNameAlternate
                End With
                lastMovement.Add(movement)
            End If
        Next
        Return lastMovement
    End Function

    ''' <summary>
    ''' Only movements that carry an EmployeeMovementOccupation part are kept. The movement date is
    ''' that part's StartDate. The reason names are Nothing when MovementReasonCode is Nothing, and
    ''' the new occupation names are Nothing when NewOccupation is missing.
    ''' </summary>
    Private Function GetOccupationMovementDataSource() As List(Of OccupationMovement)
        Return (From EmployeeMovement In Me.HR.GetEmployeeMovementsByPropertyCode(ClusterCode, PropertyCode)
                Where EmployeeMovement.EmployeeMovementOccupation IsNot Nothing
                Select New OccupationMovement With {
                    .ClusterCode = EmployeeMovement.ClusterCode,
                    .PropertyCode = EmployeeMovement.PropertyCode,
                    .EmployeeNumber = EmployeeMovement.EmployeeNumber,
                    .ReferanceNumber = EmployeeMovement.ReferenceNumber,
                    .MovementReasonCode = EmployeeMovement.MovementReasonCode,
                    .MovementReasonName = If(EmployeeMovement.MovementReasonCode Is Nothing, Nothing, EmployeeMovement.MovementReason.MovementReasonName),
                    .MovementReasonNameAlternate = If(EmployeeMovement.MovementReasonCode Is Nothing, Nothing, EmployeeMovement.MovementReason.MovementReasonNameAlternate),
                    .MovementDate = EmployeeMovement.EmployeeMovementOccupation.StartDate,
                    .PreviousOccupationCode = EmployeeMovement.EmployeeMovementOccupation.OldOccupationCode,
                    .NewOccupationCode = EmployeeMovement.EmployeeMovementOccupation.NewOccupationCode,
                    .PreviousOccupationName = If(EmployeeMovement.EmployeeMovementOccupation Is Nothing, Nothing, EmployeeMovement.EmployeeMovementOccupation.OldOccupation.OccupationName),
                    .PreviousOccupationNameAlternate = If(EmployeeMovement.EmployeeMovementOccupation Is Nothing, Nothing, EmployeeMovement.EmployeeMovementOccupation.OldOccupation.OccupationNameAlternate),
                    .NewOccupationName = If(EmployeeMovement.EmployeeMovementOccupation.NewOccupation Is Nothing, Nothing, EmployeeMovement.EmployeeMovementOccupation.NewOccupation.OccupationName),
                    .NewOccupationNameAlternate = If(EmployeeMovement.EmployeeMovementOccupation.NewOccupation Is Nothing, Nothing, EmployeeMovement.EmployeeMovementOccupation.NewOccupation.OccupationNameAlternate)
                }).ToList
    End Function

End Class

End Namespace
