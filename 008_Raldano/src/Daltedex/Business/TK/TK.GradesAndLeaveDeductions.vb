' Builds two read-only queries on the shared DataContext: active occupation grades for a cluster,
' property and occupation, and monthly leave records for a pay month. Both return IQueryable, so
' filtering runs only when the caller enumerates the result.
Imports Raldano.Daltedex.Base
Imports Raldano.Core.Framework.Helpers
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities.Search
Imports System.Data.Entity
Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK

#Region "Lookups"



    ''' <summary>
    ''' Only rows with Active = True are kept, sorted by the linked grade's name.
    ''' </summary>
    Function GetOccupationGrades(ClusterCode As String, PropertyCode As String, OccupationCode As String) As IQueryable(Of OccupationGrade) Implements ITK.GetOccupationGrades
        Return New OccupationGradePrst(DataContext).GetAll().Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.OccupationCode = OccupationCode AndAlso i.Active = True).OrderBy(Function(i) i.Grade.GradeName)
    End Function

#End Region

#Region "Leave deductions"

    Function GetLeaveDeductions(ClusterCode As String, PropertyCode As String, PayMonth As String, UnitID As Integer, OccupationCode As String, EmployeeTypeCode As String, UserID As Integer) As IQueryable(Of MonthlyLeaf) Implements ITK.GetLeaveDeductions

        ' The unit list is built before the query and is the only unit restriction applied,
        ' through Contains on the employee's UnitID.
        Dim UnitIDs = (SetRulesUnitIDsList(UnitID, ClusterCode, PropertyCode, UserID))
        ' An empty or Nothing OccupationCode or EmployeeTypeCode turns that condition into True,
        ' so passing "" for OccupationCode returns every occupation.
        Return New MonthlyLeavePrst(DataContext).GetAll().Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.PayMonth = PayMonth AndAlso UnitIDs.Contains(i.Employee.UnitID) _
            AndAlso If(Not String.IsNullOrEmpty(OccupationCode), i.Employee.OccupationCode = OccupationCode, True) _
            AndAlso If(Not String.IsNullOrEmpty(EmployeeTypeCode), i.Employee.EmployeeTypeCode = EmployeeTypeCode, True))
    End Function

#End Region

End Class
End Namespace
