Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR

Namespace Bayan.Business.HR

    ''' <summary>
    ''' Private helpers of HR that 014's HR files call to turn employees and movements
    ''' into their views.
    ''' </summary>
    Partial Public Class HR

        ''' <summary>
        ''' Copies the nine identity fields (cluster, property, number, and the short, standard and
        ''' full names with their alternates) and reads no navigation property, so it needs nothing
        ''' beyond the employee row itself. CreateSummarizedMainDetailsView nests its result as
        ''' EmployeeBasicDetails.
        ''' </summary>
        Private Shared Function CreateEmployeeBasicDetailsView(Employee As Employee) As EmployeeProfile.BasicDetails
            Return New EmployeeProfile.BasicDetails With {.ClusterCode = Employee.ClusterCode,
                                                          .PropertyCode = Employee.PropertyCode,
                                                          .EmployeeNumber = Employee.EmployeeNumber,
                                                          .EmployeeShortName = Employee.EmployeeShortName,
                                                          .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                          .EmployeeStandardName = Employee.EmployeeStandardName,
                                                          .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                          .EmployeeFullName = Employee.EmployeeFullName,
                                                          .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate}
        End Function

        ''' <summary>
        ''' The employee's basic details with his unit, occupation, type and grade, and the unit's
        ''' first two parent levels. The navigation properties must be loadable.
        ''' </summary>
        Private Shared Function CreateSummarizedMainDetailsView(Employee As Employee) As EmployeeProfile.SummarizedMainDetails
            ' The scalar codes and dates are copied before any navigation is read, so they are
            ' filled even when every lookup below finds nothing. UnitID comes from the employee's
            ' own field, while the unit names below are reached through UnitOccupation.AdminUnit.
            Dim Details As New EmployeeProfile.SummarizedMainDetails With {
                .EmployeeBasicDetails = CreateEmployeeBasicDetailsView(Employee),
                .StartDate = Employee.StartDate,
                .TerminationDate = Employee.TerminationDate,
                .UnitID = Employee.UnitID,
                .OccupationCode = Employee.OccupationCode,
                .EmployeeTypeCode = Employee.EmployeeTypeCode,
                .GradeCode = Employee.GradeCode}
            ' Each link in the chain is tested for Nothing before it is followed, so a missing
            ' link leaves the names beneath it at their defaults instead of throwing. For example,
            ' a unit with a parent but no grandparent fills the Level1 fields and leaves all three
            ' Level2 fields unset.
            If Employee.UnitOccupation IsNot Nothing Then
                Dim Unit = Employee.UnitOccupation.AdminUnit
                If Unit IsNot Nothing Then
                    Details.UnitName = Unit.UnitName
                    Details.UnitNameAlternate = Unit.UnitNameAlternate
                    ' Level1 is the unit's direct parent and Level2 its grandparent; ancestors
                    ' above Level2 are not read, however deep the hierarchy goes.
                    Dim Level1 = Unit.ParentUnit
                    If Level1 IsNot Nothing Then
                        Details.Level1UnitID = Level1.UnitID
                        Details.Level1UnitName = Level1.UnitName
                        Details.Level1UnitNameAlternate = Level1.UnitNameAlternate
                        Dim Level2 = Level1.ParentUnit
                        If Level2 IsNot Nothing Then
                            Details.Level2UnitID = Level2.UnitID
                            Details.Level2UnitName = Level2.UnitName
                            Details.Level2UnitNameAlternate = Level2.UnitNameAlternate
                        End If
                    End If
                End If
            End If
            ' Occupation and grade names both come through OccupationGrade, though OccupationCode
            ' and GradeCode were copied from the employee directly. The two are checked
            ' separately, so a missing grade still lets the occupation names be set, and the other
            ' way round.
            If Employee.OccupationGrade IsNot Nothing Then
                If Employee.OccupationGrade.Occupation IsNot Nothing Then
                    Details.OccupationName = Employee.OccupationGrade.Occupation.OccupationName
                    Details.OccupationNameAlternate = Employee.OccupationGrade.Occupation.OccupationNameAlternate
                End If
                If Employee.OccupationGrade.Grade IsNot Nothing Then
                    Details.GradeName = Employee.OccupationGrade.Grade.GradeName
                    Details.GradeNameAlternate = Employee.OccupationGrade.Grade.GradeNameAlternate
                End If
            End If
            ' EmployeeType is read apart from the unit and occupation chains, so its names can be
            ' filled even when those are absent.
            If Employee.EmployeeType IsNot Nothing Then
                Details.EmployeeTypeName = Employee.EmployeeType.EmployeeTypeName
                Details.EmployeeTypeNameAlternate = Employee.EmployeeType.EmployeeTypeNameAlternate
            End If
            Return Details
        End Function

        ''' <summary>
        ''' Delegates straight to CreateSummarizedMainDetailsView, so both give the same view for
        ''' the same employee; a change to the projection belongs in that method.
        ''' </summary>
        Private Shared Function CastToSummarizedMainDetailsFromEmployee(Employee As Employee) As EmployeeProfile.SummarizedMainDetails
            Return CreateSummarizedMainDetailsView(Employee)
        End Function

        ''' <summary>
        ''' The summarized main details of one employee, or Nothing when there is no such employee.
        ''' </summary>
        Private Function GetEmployeeProfileSummarizedMainDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As EmployeeProfile.SummarizedMainDetails
            Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            ' The early return matters because CreateSummarizedMainDetailsView reads Employee's
            ' fields without a Nothing check and would throw on a missing employee.
            If Employee Is Nothing Then Return Nothing
            Return CreateSummarizedMainDetailsView(Employee)
        End Function

        ''' <summary>
        ''' Projections of entities into views.
        ''' </summary>
        Private NotInheritable Class View

            ''' <summary>
            ''' The private constructor keeps View from being instantiated; its only other member is
            ''' shared.
            ''' </summary>
            Private Sub New()
            End Sub

            ''' <summary>
            ''' A movement with its employee's names; its type names are those of its details, joined
            ''' with commas.
            ''' </summary>
            Public Shared Function GetMovement(ClusterCode As String) As Func(Of EmployeeMovement, Transactions.Movement)
                ' The returned lambda captures ClusterCode, so every movement it projects gets
                ' that cluster rather than one read from the movement; the property code and
                ' employee number do come from each movement. It can be handed to Select over
                ' employee movements.
                Return Function(Movement)
                           ' Details with no MovementType are dropped before the names are joined,
                           ' so they leave no empty slot in the list. ToList runs the filter once
                           ' for both joins, which keep the same order, so the nth name matches
                           ' the nth alternate. For example, three details typed Transfer, none
                           ' and Promotion give "Transfer, Promotion".
                           Dim Types = Movement.EmployeeMovementDetails.Where(Function(D) D.MovementType IsNot Nothing).Select(Function(D) D.MovementType).ToList
                           ' Employee may be Nothing; each of the six name fields then gets
                           ' Nothing rather than throwing, and MovementReason is guarded the same
                           ' way.
                           Dim Employee = Movement.Employee
                           ' WFRequestID stays Nothing when the movement has no value; otherwise
                           ' CInt converts the stored value to Integer.
                           Return New Transactions.Movement With {
                               .ClusterCode = ClusterCode,
                               .PropertyCode = Movement.PropertyCode,
                               .EmployeeNumber = Movement.EmployeeNumber,
                               .EmployeeShortName = If(Employee Is Nothing, Nothing, Employee.EmployeeShortName),
                               .EmployeeShortNameAlternate = If(Employee Is Nothing, Nothing, Employee.EmployeeShortNameAlternate),
                               .EmployeeStandardName = If(Employee Is Nothing, Nothing, Employee.EmployeeStandardName),
                               .EmployeeStandardNameAlternate = If(Employee Is Nothing, Nothing, Employee.EmployeeStandardNameAlternate),
                               .EmployeeFullName = If(Employee Is Nothing, Nothing, Employee.EmployeeFullName),
                               .EmployeeFullNameAlternate = If(Employee Is Nothing, Nothing, Employee.EmployeeFullNameAlternate),
                               .MovementID = Movement.MovementID,
                               .MovementTypes = String.Join(", ", Types.Select(Function(T) T.MovementTypeName)),
                               .MovementTypesAlternate = String.Join(", ", Types.Select(Function(T) T.MovementTypeNameAlternate)),
                               .MovementDate = Movement.MovementDate,
                               .MovementReasonCode = Movement.MovementReasonCode,
                               .MovementReasonName = If(Movement.MovementReason Is Nothing, Nothing, Movement.MovementReason.MovementReasonName),
                               .MovementReasonNameAlternate = If(Movement.MovementReason Is Nothing, Nothing, Movement.MovementReason.MovementReasonNameAlternate),
                               .ReferenceNumber = Movement.ReferenceNumber,
                               .MovementDocument = Movement.MovementDocument,
                               .MovementDocumentType = Movement.MovementDocumentType,
                               .Posted = Movement.Posted,
                               .WFRequestID = If(Movement.WFRequestID.HasValue, CType(CInt(Movement.WFRequestID.Value), Integer?), Nothing)}
                       End Function
            End Function

        End Class

    End Class

End Namespace
