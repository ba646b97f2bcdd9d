' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/EmployeeEducation.vb (the sibling line's report), in the Daltedex types.
Imports System.Data.Entity
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity.Core.Objects
Imports Raldano.Daltedex.Business.Reports.CustomReport.Views
Imports res = Raldano.Daltedex.Resources.ResourcesModule
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' تحصیلات مدارک
    ''' </summary>
    Public Class EmployeeEducation
        Inherits Base.Daltedex
        Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' Reads degree records through EmployeeDegreePrst and narrows them to the current cluster
        ''' and property. It keeps the records of FilterView's employees and maps each one to an
        ''' EmployeeProfileEducationView.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object

            Dim EmpDegreePersistence = New Persistence.DBContext.EmployeeDegreePrst(DataContext)

            ' ToList loads this cluster's and property's records into memory here, so the join
            ' below runs as LINQ to Objects over these records.
            Dim resultOfDB = EmpDegreePersistence.GetAll.Where(Function(ED) ED.ClusterCode = ClusterCode And ED.PropertyCode = PropertyCode).ToList

            ' The join keeps a record only if its employee has a FilterView row, once for each
            ' such row. The Where repeats the test made while loading, so it removes nothing more.
            Dim resultFiltered = From ED In resultOfDB Join F In FilterView
                                       On ED.ClusterCode Equals F.ClusterCode And ED.PropertyCode Equals F.PropertyCode And ED.EmployeeNumber Equals F.EmployeeNumber
                                    Where ED.ClusterCode = ClusterCode And ED.PropertyCode = PropertyCode

            ' The degree names come through each record's Degree navigation property. An empty
            ' join gives an empty list.
            Return resultFiltered.Select(Function(c) New EmployeeProfileEducationView With {
                                             .ClusterCode = c.ED.ClusterCode,
                                             .PropertyCode = c.ED.PropertyCode,
                                             .EmployeeNumber = c.ED.EmployeeNumber,
                                             .DegreeYear = c.ED.DegreeYear,
                                             .Institute = c.ED.Institute,
                                             .Specialty = c.ED.Specialty,
                                             .DegreeName = c.ED.Degree.DegreeName,
                                             .DegreeNameAlternate = c.ED.Degree.DegreeNameAlternate
                                        }).ToList

        End Function
    End Class
End Namespace
