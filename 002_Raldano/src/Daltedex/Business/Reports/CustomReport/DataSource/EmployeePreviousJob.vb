' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/EmployeePreviousJob.vb (the sibling line's report), in the Daltedex types.
Imports System.Data.Entity
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity.Core.Objects
Imports Raldano.Daltedex.Business.Reports.CustomReport.Views
Imports res = Raldano.Daltedex.Resources.ResourcesModule
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' سوابق کاری
    ''' </summary>
    Public Class EmployeePreviousJob
        Inherits Base.Daltedex

        Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' Loads previous-job records through EmployeePrevJobPrst, keeps those of FilterView's
        ''' employees and maps each one to an EmployeePreviousJobsView.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object

            ' The persistence object is built on the same DataContext this report was given, so it
            ' reads through that context.
            Dim EmpPreviousJobPersistence = New Persistence.DBContext.EmployeePrevJobPrst(DataContext)

            ' ToList brings the current cluster's and property's records into memory, so the join
            ' and the projection below run in memory.
            Dim resultOfDB = EmpPreviousJobPersistence.GetAll.Where(Function(EP) EP.ClusterCode = ClusterCode And EP.PropertyCode = PropertyCode).ToList


            ' Matching on cluster, property and employee number drops the jobs of employees
            ' FilterView does not list. The Where restates the load condition, so it removes
            ' nothing more.
            Dim resultFiltered = From EJ In resultOfDB Join F In FilterView
                                      On EJ.ClusterCode Equals F.ClusterCode And EJ.PropertyCode Equals F.PropertyCode And EJ.EmployeeNumber Equals F.EmployeeNumber
                                      Where EJ.ClusterCode = ClusterCode And EJ.PropertyCode = PropertyCode

            ' Every field is copied as stored, Occupation and TerminationReason included, with no
            ' lookups, so nulls pass through unchanged. No matches give an empty list.
            Return resultFiltered.Select(Function(c) New EmployeePreviousJobsView With {
                                             .ClusterCode = c.EJ.ClusterCode,
                                             .PropertyCode = c.EJ.PropertyCode,
                                             .EmployeeNumber = c.EJ.EmployeeNumber,
                                             .Employer = c.EJ.Employer,
                                             .StartDate = c.EJ.StartDate,
                                             .EndDate = c.EJ.EndDate,
                                             .Occupation = c.EJ.Occupation,
                                             .TerminationReason = c.EJ.TerminationReason
                                        }).ToList

        End Function
    End Class
End Namespace
