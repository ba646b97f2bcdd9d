Imports System.Data.Entity
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Resources

Namespace Bayan.Business.Reports
Partial Public Module Helper

    ''' <summary>
    ''' This picks one of six name fields per employee. DisplayAlternateNames chooses the alternate
    ''' or the normal set. ShortNames or FullNames then selects that form, and any other mode falls
    ''' back to the standard name. For example, False with FullNames gives EmployeeFullName.
    ''' </summary>
    Public Function GetEmployeesName(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, DisplayAlternateNames As Boolean, EmployeeNamesMode As EmployeeNamesModeEnum, ByRef FilterView As IQueryable(Of FilterView)) As List(Of EmployeeView)
        ' GetAll supplies every employee. The join and the Where clause below do all the
        ' narrowing.
        Dim Employees = New Persistence.DBContext.EmployeePrst(DataContext).GetAll
        ' The join keeps only employees present in FilterView, and the Where then limits them to
        ' the requested cluster and property. An employee matched by several FilterView rows is
        ' projected once per match before Distinct runs. The result is assigned to the function's
        ' own name, which VB uses as the return value.
        GetEmployeesName = (From E In Employees
                            Join
                            F In FilterView On E.ClusterCode Equals F.ClusterCode And
                                               E.PropertyCode Equals F.PropertyCode And
                                               E.EmployeeNumber Equals F.EmployeeNumber
                            Where E.ClusterCode = ClusterCode AndAlso
                                  E.PropertyCode = PropertyCode
                       Select New EmployeeView With
                       {
                           .ClusterCode = E.ClusterCode,
                           .PropertyCode = E.PropertyCode,
                           .EmployeeNumber = E.EmployeeNumber,
                           .EmployeeName = If(DisplayAlternateNames,
                                              If(EmployeeNamesMode = EmployeeNamesModeEnum.ShortNames, E.EmployeeShortNameAlternate,
                                                 If(EmployeeNamesMode = EmployeeNamesModeEnum.FullNames, E.EmployeeFullNameAlternate,
                                                    E.EmployeeStandardNameAlternate)),
                                              If(EmployeeNamesMode = EmployeeNamesModeEnum.ShortNames, E.EmployeeShortName,
                                                 If(EmployeeNamesMode = EmployeeNamesModeEnum.FullNames, E.EmployeeFullName,
                                                    E.EmployeeStandardName)))
                       }).Distinct.ToList
        Return GetEmployeesName
    End Function

End Module
End Namespace
