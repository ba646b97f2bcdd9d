' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/UnitEmployeeMovement.vb (the sibling line's report), in the Daltedex types.
Imports Raldano.Daltedex.Business.Reports.Views.Custom.HR
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports.Views.Custom.HR.PersonalActionForm
Namespace Daltedex.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' Builds the administrative unit movement report: one row per filtered employee holding the
    ''' latest unit movement, or a row holding only the current unit.
    ''' </summary>
    Public Class UnitEmployeeMovement : Inherits Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base.Daltedex
        Public Sub New(ByRef DataContextParameter As Raldano.Daltedex.EntityFramework.DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub
        Public Overrides Function GetDataSource() As Object
            Dim Employees = (From Employee In ST.GetEmployees(ClusterCode, PropertyCode, True) Join Filter In Me.FilterView On
                            Employee.ClusterCode Equals Filter.ClusterCode And Employee.PropertyCode Equals Filter.PropertyCode And Employee.EmployeeNumber Equals Filter.EmployeeNumber
                            Select Employee).ToList


            ' The movement rows, with their new unit already lifted to the level-1 ancestor, are
            ' passed through GetLastMovementDataSource before fallback rows are added.
            Dim AdminUnitMovemntDataViews = GetLastMovementDataSource(Of UnitMovement)(Me.GetAdminUnitMovemntDataSource)

            For Each Employee In Employees
                ' Matching is by EmployeeNumber only, so an employee is skipped as soon as any
                ' movement row carries the same number.
                If Not AdminUnitMovemntDataViews.Any(Function(x) x.EmployeeNumber = Employee.EmployeeNumber) Then
                    Dim AdminUnitMovemntDataView = New UnitMovement
                    ' The current unit is looked up with the report's cluster and property codes.
                    ' If GetAdminUnit returns Nothing, the null-conditional reads leave the
                    ' previous code and names as Nothing while PreviousUnitID still holds
                    ' Employee.UnitID.
                    Dim AdminUnit = Me.ST.GetAdminUnit(ClusterCode, PropertyCode, Employee.UnitID)
                    With AdminUnitMovemntDataView
                        .ClusterCode = Employee.ClusterCode
                        .PropertyCode = Employee.PropertyCode
                        .EmployeeNumber = Employee.EmployeeNumber
                        .PreviousUnitID = Employee.UnitID
                        .PreviousUnitCode = AdminUnit?.UnitCode
                        .PreviousUnitName = AdminUnit?.UnitName
                        .PreviousUnitNameAlternate = AdminUnit?.UnitNameAlternate


                    End With
                    AdminUnitMovemntDataViews.Add(AdminUnitMovemntDataView)
                End If
            Next

            Return AdminUnitMovemntDataViews

        End Function

        ''' <summary>
        ''' Works in two stages. A query first builds one row per unit movement of a filtered
        ''' employee. Each row's new unit is then replaced by its level-1 parent whenever one is
        ''' found.
        ''' </summary>
        Private Function GetAdminUnitMovemntDataSource() As List(Of UnitMovement)
            Dim AdminUnitMovemntDataViews As List(Of UnitMovement)

            Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = Me.HR.GetEmployeeMovementsByPropertyCode(ClusterCode, PropertyCode)

            ' Movements without an EmployeeMovementUnit part are dropped. The old and new code and
            ' names become Nothing when OldAdminUnit or NewAdminUnit is missing. The movement date
            ' is the unit part's StartDate.
            Dim AdminUnitMovemntDataView As List(Of UnitMovement) = (From EmployeeMovement In EmployeeMovements Join Filter In Me.FilterView On
                                                                     EmployeeMovement.ClusterCode Equals Filter.ClusterCode And EmployeeMovement.PropertyCode Equals Filter.PropertyCode And EmployeeMovement.EmployeeNumber Equals Filter.EmployeeNumber
                                                                     Where EmployeeMovement.EmployeeMovementUnit IsNot Nothing
                                                                     Select New UnitMovement With {.ClusterCode = EmployeeMovement.ClusterCode,
                                                        .PropertyCode = EmployeeMovement.PropertyCode,
                                                        .EmployeeNumber = EmployeeMovement.EmployeeNumber,
                                                        .ReferanceNumber = EmployeeMovement.ReferenceNumber,
                                                        .MovementReasonCode = EmployeeMovement.MovementReasonCode,
                                                        .MovementReasonName = If(EmployeeMovement.MovementReasonCode IsNot Nothing, EmployeeMovement.MovementReason.MovementReasonName, Nothing),
                                                         .MovementReasonNameAlternate = If(EmployeeMovement.MovementReasonCode IsNot Nothing, EmployeeMovement.MovementReason.MovementReasonNameAlternate, Nothing),
                                                        .MovementDate = EmployeeMovement.EmployeeMovementUnit.StartDate,
                                                       .PreviousUnitName = If(EmployeeMovement.EmployeeMovementUnit.OldAdminUnit IsNot Nothing, EmployeeMovement.EmployeeMovementUnit.OldAdminUnit.UnitName, Nothing),
                                                       .PreviousUnitID = EmployeeMovement.EmployeeMovementUnit.OldUnitID,
                                                       .PreviousUnitNameAlternate = If(EmployeeMovement.EmployeeMovementUnit.OldAdminUnit IsNot Nothing, EmployeeMovement.EmployeeMovementUnit.OldAdminUnit.UnitNameAlternate, Nothing),
                                                       .PreviousUnitCode = If(EmployeeMovement.EmployeeMovementUnit.OldAdminUnit IsNot Nothing, EmployeeMovement.EmployeeMovementUnit.OldAdminUnit.UnitCode, Nothing),
                                                       .NewUnitName = If(EmployeeMovement.EmployeeMovementUnit.NewAdminUnit IsNot Nothing, EmployeeMovement.EmployeeMovementUnit.NewAdminUnit.UnitName, Nothing),
                                                       .NewUnitNameAlternate = If(EmployeeMovement.EmployeeMovementUnit.NewAdminUnit IsNot Nothing, EmployeeMovement.EmployeeMovementUnit.NewAdminUnit.UnitNameAlternate, Nothing),
                                                       .NewUnitCode = If(EmployeeMovement.EmployeeMovementUnit.NewAdminUnit IsNot Nothing, EmployeeMovement.EmployeeMovementUnit.NewAdminUnit.UnitCode, Nothing),
                                                       .NewUnitID = EmployeeMovement.EmployeeMovementUnit.NewAdminUnit.UnitID}).ToList

            ' ToList creates a second list over the same row objects, so the edits in the loop
            ' below change the rows that are returned.
            AdminUnitMovemntDataViews = AdminUnitMovemntDataView.ToList()
            For Each AdminUnitMovemntdata In AdminUnitMovemntDataViews
                ' One GetAdminUnit call and one GetParentAdminUnits query run per row, using the
                ' unit recorded as NewUnitID.
                Dim ParentAdminUnits As IQueryable(Of AdminUnit) = Me.ST.GetParentAdminUnits(Me.ST.GetAdminUnit(ClusterCode, PropertyCode, AdminUnitMovemntdata.NewUnitID))

                ' SingleOrDefault gives Nothing when no parent has UnitLevel 1 and throws
                ' InvalidOperationException when more than one does. For example, a movement into
                ' a unit whose level-1 parent is unit X ends with X's name, alternate name, ID and
                ' code in the New fields. When Nothing is returned, the directly assigned new unit
                ' stays.
                Dim AdminUnit = ParentAdminUnits.SingleOrDefault(Function(x) x.UnitLevel = 1)
                If AdminUnit IsNot Nothing Then
                    AdminUnitMovemntdata.NewUnitName = AdminUnit.UnitName
                    AdminUnitMovemntdata.NewUnitNameAlternate = AdminUnit.UnitNameAlternate
                    AdminUnitMovemntdata.NewUnitID = AdminUnit.UnitID
                    AdminUnitMovemntdata.NewUnitCode = AdminUnit.UnitCode
                End If
            Next

            Return AdminUnitMovemntDataViews
        End Function
    End Class
End Namespace
