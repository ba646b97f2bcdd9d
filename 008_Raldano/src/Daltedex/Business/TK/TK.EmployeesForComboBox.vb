Option Strict On
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits Base.BusinessManagerBase
    Implements ITK

#Region "Query Methods"

    ''' <summary>
    ''' GetEmployeesForComboBox
    ''' اللي بشتغل عليها
    ''' </summary>
    ''' <param name="ClusterCode">كود القطاع</param>
    ''' <param name="PropertyCode">كود العقار</param>
    ''' <param name="UserID">كود المستخدم</param>
    ''' <param name="UnitID">كود الوحدة</param>
    ''' <returns>EmployeesView</returns>
    Public Function GetEmployeesForComboBox(
        ClusterCode As String,
        PropertyCode As String,
        UserID As Integer,
        Optional UnitID As Integer = 0,
        Optional EmployeeStateCode As Char = Nothing) As IQueryable(Of AnonymousTypes.EmployeesView) _
                              Implements ITK.GetEmployeesForComboBox

        Dim dbEmployee As EmployeePrst = New EmployeePrst(DataContext)
        Dim dbAdminUnitPrst As New AdminUnitPrst(DataContext)
        Dim query As IQueryable(Of AnonymousTypes.EmployeesView)
        ' An omitted state arrives as Chr(0); it is tested here so that no Chr(0) literal reaches the SQL.
        Dim NoStateGiven As Boolean = EmployeeStateCode = vbNullChar


        ' A UnitID of 0 means no unit was chosen, so every admin unit that ST reports for this
        ' user within the cluster and property is allowed.
        If UnitID = 0 Then
            Dim objectST As New Business.ST.ST(DataContext)
            ' The IDs are loaded into a local list first, so the Contains call below can be sent
            ' to the database as a set of constant values.
            Dim AdminUnitsIDsList As List(Of Integer) = (From i In objectST.GetAdminUnitsByUserID(ClusterCode, PropertyCode, UserID)
                                 Select AdminUnitID = i.UnitID).ToList()

            query = (From i In dbEmployee.GetAll()
                     Where
                 i.ClusterCode = ClusterCode _
                    AndAlso i.PropertyCode = PropertyCode _
                    AndAlso AdminUnitsIDsList.Contains(CInt(i.UnitID)) _
                    AndAlso
                    ' This same state rule appears in all three branches. No state gives T or C
                    ' employees, C gives C, and T gives only unarchived T employees. Any other
                    ' code, for example "X", falls through to archived T employees.
                    If(NoStateGiven,
                       i.EmployeeStateCode = "T" Or i.EmployeeStateCode = "C",
                    If(EmployeeStateCode = "C",
                       i.EmployeeStateCode = "C",
                    If(EmployeeStateCode = "T",
                       i.EmployeeStateCode = "T" AndAlso i.Archived = False,
                       i.EmployeeStateCode = "T" AndAlso i.Archived = True)))
                     Select New AnonymousTypes.EmployeesView() With {
                         .EmployeeFullName = i.EmployeeFullName,
                         .EmployeeNumber = i.EmployeeNumber,
                         .EmployeeTypeCode = i.EmployeeTypeCode
                     })

        Else

            UnitIDsList.Add(UnitID)

            ' This list is built even when the unit turns out to have no child units. In that case
            ' it is never used.
            Dim EmployeeUnitIDsList = SetRulesUnitIDsList(UnitID, ClusterCode, PropertyCode, UserID)


            ' SingleOrDefault returns Nothing when the three keys match no admin unit, and throws
            ' if they match more than one.
            Dim AdminUnit = (From i In dbAdminUnitPrst.GetAll()
                             Where
            (i.ClusterCode = ClusterCode) And (i.PropertyCode = PropertyCode) And
            (i.UnitID = UnitID)
                             Select i).SingleOrDefault()


            If AdminUnit IsNot Nothing Then

                ' When no unit refers to this one through AdminUnits_ParentUnitID, only employees
                ' placed directly in UnitID are listed. Otherwise the rule-based unit list from
                ' SetRulesUnitIDsList widens the set.
                If AdminUnit.AdminUnits_ParentUnitID.Count = 0 Then

                    query = (From i In dbEmployee.GetAll()
                             Where
            ((i.ClusterCode = ClusterCode) AndAlso (i.UnitID = UnitID) AndAlso
            (i.PropertyCode = PropertyCode)) _
            AndAlso
                If(NoStateGiven,
                   i.EmployeeStateCode = "T" Or i.EmployeeStateCode = "C",
                If(EmployeeStateCode = "C",
                   i.EmployeeStateCode = "C",
                If(EmployeeStateCode = "T",
                   i.EmployeeStateCode = "T" AndAlso i.Archived = False,
                   i.EmployeeStateCode = "T" AndAlso i.Archived = True)))
                             Select New AnonymousTypes.EmployeesView() With {
                                     .EmployeeFullName = i.EmployeeFullName,
                                     .EmployeeNumber = i.EmployeeNumber,
                                     .EmployeeTypeCode = i.EmployeeTypeCode
                                 })
                ElseIf AdminUnit.AdminUnits_ParentUnitID.Count > 0 Then


                    ' Unlike the first branch, this one matches on EmployeeUnitIDsList instead of
                    ' the single UnitID. The chosen unit is included only if SetRulesUnitIDsList
                    ' returned it.
                    query = (From i In dbEmployee.GetAll()
                             Where
            ((i.ClusterCode = ClusterCode) AndAlso
                (i.PropertyCode = PropertyCode) AndAlso
                (EmployeeUnitIDsList.Contains(CInt(i.UnitID)))) _
            AndAlso
                If(NoStateGiven,
                   i.EmployeeStateCode = "T" Or i.EmployeeStateCode = "C",
                If(EmployeeStateCode = "C",
                   i.EmployeeStateCode = "C",
                If(EmployeeStateCode = "T",
                   i.EmployeeStateCode = "T" AndAlso i.Archived = False,
                   i.EmployeeStateCode = "T" AndAlso i.Archived = True)))
                             Select New AnonymousTypes.EmployeesView() With {
                                     .EmployeeFullName = i.EmployeeFullName,
                                     .EmployeeNumber = i.EmployeeNumber,
                                     .EmployeeTypeCode = i.EmployeeTypeCode
                                 })
                End If
            End If

        End If


        'فلترة بناءا على امتياز المستخدم
        Dim UserImtiaz = GetST().GetUser(ClusterCode, UserID).UserEmployeetypes.Select(Function(i) i.EmployeeTypeCode).ToList()


        ' The user's own employee types are applied last, on top of whichever branch built the
        ' query. For example, if the user holds only type "A", an employee of type "B" in an
        ' allowed unit is still dropped. If the user holds no types, the result is empty.
        query = From i In query
                Where UserImtiaz.Any(Function(x) x = i.EmployeeTypeCode)

        ' Nothing has run against the database yet. The query executes when the caller enumerates
        ' it, so the DataContext must still be open then.
        Return query

    End Function





#End Region

End Class
End Namespace
