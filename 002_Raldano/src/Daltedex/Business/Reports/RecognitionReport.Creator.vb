' Assembles the custom-report inputs for the recognition report: a recognition source and an
' employee-details source, plus the relations that join them. It also builds the materialized
' employee list that getDatasource returns. Both employee paths widen the base filter view the
' same way. Every recognition that names a requesting employee adds that requester as an extra
' FilterView row, so requesters outside the normal selection still resolve to employee details.
' The relation names the report sees ("Employee", "Property", "Recognition") must line up with
' those sources. Two alternate names let the same parent/child pair be joined twice.
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Daltedex.EntityFramework
Namespace Daltedex.Business.Reports
    Partial Public Class RecognitionReport
        Inherits DaltedexReportBase
        ''' <summary>
        ''' Returns the Recognition source first and the EmployeeBasicDetails source second. Each
        ''' call builds fresh sources and queries from the current DataContext and filter criteria.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomDatasource() As System.Collections.Generic.List(Of Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base.Base)
            Get
                Dim Result As New List(Of CustomReport.DataSource.Base.Base)
                With Me
                    ' The recognition source also receives the request ID list from the filter
                    ' criteria's common variables, alongside the shared context and lexicon.
                    Dim _Recognition As New CustomReport.DataSource.Recognition(.DataContext, .FilterCriteiraObj.CommonVeriables, .Lexicon, FilterCriteiraObj.CommonVeriables.RequestIDList)
                    ' Recognition rows use the plain filter view; only the employee source below
                    ' gets the widened view.
                    _Recognition.FilterView = .GetFilterView(True)

                    Dim _Employee_FilterView As IQueryable(Of FilterView) = .GetFilterView(True)
                    ' Turns each recognition with a non-null RequestedByNumber into a FilterView
                    ' keyed on the requester's cluster, property and number. Recognitions without
                    ' a requester are skipped because they have no employee key. Rows added this
                    ' way carry CanViewSalaries = False and an empty PayMonth.
                    Dim _EmployeeRecognition_FilterView = (From ByEmployee In .HR.GetEmployeeRecognitionsByPropertyCode(.ClusterCode, .PropertyCode)
                                           Where ByEmployee.RequestedByNumber IsNot Nothing
                                           Select New FilterView With
                                           {
                                            .ClusterCode = ByEmployee.ClusterCode,
                                            .PropertyCode = ByEmployee.RequestedByPropertyCode,
                                            .CanViewSalaries = False,
                                            .PayMonth = "",
                                            .EmployeeNumber = ByEmployee.RequestedByNumber,
                                            .EmployeeTypeCode = ByEmployee.RequestedBy.EmployeeTypeCode,
                                            .UnitID = ByEmployee.RequestedBy.UnitID,
                                            .OccupationCode = ByEmployee.RequestedBy.OccupationCode
                                           })
                    ' Union merges requesters into the base view, and Distinct collapses duplicate
                    ' rows so an employee matched by both queries is not listed twice.
                    _Employee_FilterView = _Employee_FilterView.Union(_EmployeeRecognition_FilterView).Distinct
                    ' Employee details are filtered by the widened view, so a requester outside
                    ' the user's normal selection still resolves to a name for the RequestedBy
                    ' relation.
                    Dim _EmployeeBasicDetails As New Raldano.Daltedex.Business.Reports.CustomReport.DataSource.EmployeeBasicDetails(.DataContext, .FilterCriteiraObj.CommonVeriables, .Lexicon)
                    _EmployeeBasicDetails.FilterView = _Employee_FilterView
                    Result.Add(_Recognition)
                    Result.Add(_EmployeeBasicDetails)
                End With
                Return Result
            End Get
        End Property

        ''' <summary>
        ''' Three relations all target "Recognition". Two of them share the parent "Employee", and
        ''' AlternateName tells those two apart.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomRelationList() As System.Collections.Generic.List(Of Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base.Relation)
            Get
                Dim Result As New List(Of CustomReport.DataSource.Base.Relation)
                ' Links each recognition to its own employee through the standard employee key
                ' columns; no AlternateName is set here.
                Result.Add(New CustomReport.DataSource.Base.Relation With {
                            .ParentName = "Employee",
                            .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns,
                            .ChildName = "Recognition",
                            .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns
                            })

                ' String.Format here yields "PropertyView_Recognition_Relation", joining
                ' recognitions to their property by the property key columns.
                Result.Add(New CustomReport.DataSource.Base.Relation With {
                            .ParentName = "Property",
                            .ParentColumns = CustomReport.DataSource.Base.Relation.GetPropertyKeyColumns,
                            .ChildName = "Recognition",
                            .ChildColumns = CustomReport.DataSource.Base.Relation.GetPropertyKeyColumns,
                            .AlternateName = String.Format("{0}_{1}_Relation", "PropertyView", "Recognition")
                            })

                ' Joins the requesting employee to the recognition by listing columns explicitly:
                ' the parent's ClusterCode/ProeprtyCode/EmployeeNumber pair positionally with the
                ' child's ClusterCode/RequestedByProeprtyCode/RequestedByEmployeeNumber. The name
                ' resolves to "RequestedByEmployee_Recognition_Relation".
                Result.Add(New CustomReport.DataSource.Base.Relation With {
                            .ParentName = "Employee",
                            .ParentColumns = {"ClusterCode", "ProeprtyCode", "EmployeeNumber"},
                            .ChildName = "Recognition",
                            .ChildColumns = {"ClusterCode", "RequestedByProeprtyCode", "RequestedByEmployeeNumber"},
                            .AlternateName = String.Format("{0}_{1}_Relation", "RequestedByEmployee", "Recognition")
                            })

                Return Result
            End Get
        End Property

        ''' <summary>
        ''' Builds the same widened filter view as GetCustomDatasource and hands it to
        ''' FunctionsModule.GetEmployeeBasicDetails together with the employee, occupation and grade
        ''' queries. Any change to the widening rule must be made in both places.
        ''' </summary>
        Private Function GetEmployeeBasicDetailsDataSource() As List(Of Views.BuiltIn.HR.Employee)
            Dim EmployeeBasicDatasource As IQueryable(Of Entities.Employee) = Me.HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim _Occupance As IQueryable(Of Entities.Occupation) = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim _Grade As IQueryable(Of Entities.Grade) = ST.GetGrades(ClusterCode, PropertyCode)
            Dim _Property_FilterView As IQueryable(Of FilterView) = GetFilterView(True)
            Dim _EmployeeRecognition_FilterView = (From ByEmployee In Me.HR.GetEmployeeRecognitionsByPropertyCode(ClusterCode, PropertyCode)
                                               Where ByEmployee.RequestedByNumber IsNot Nothing
                                                   Select New FilterView With
                                                   {
                                                   .ClusterCode = ByEmployee.ClusterCode,
                                                   .PropertyCode = ByEmployee.RequestedByPropertyCode,
                                                   .CanViewSalaries = False,
                                                   .PayMonth = "",
                                                   .EmployeeNumber = ByEmployee.RequestedByNumber,
                                                   .EmployeeTypeCode = ByEmployee.RequestedBy.EmployeeTypeCode,
                                                   .UnitID = ByEmployee.RequestedBy.UnitID,
                                                   .OccupationCode = ByEmployee.RequestedBy.OccupationCode
                                                   })
            _Property_FilterView = _Property_FilterView.Union(_EmployeeRecognition_FilterView).Distinct
            ' Load In Memory
            Dim Result As List(Of Views.BuiltIn.HR.Employee) = FunctionsModule.GetEmployeeBasicDetails(EmployeeBasicDatasource, _Occupance, _Grade, _Property_FilterView).ToList

            ' Apply Named Parent in Mamory
            Dim _ST As Business.ST.ST = Me.ST
            ' Works on the already materialized Result list, which is then returned, so admin-unit
            ' names are resolved in memory rather than in the query.
            FunctionsModule.ApplyThreeLevelAdminUnitView(_ST, ClusterCode, PropertyCode, Result)
            Return Result
        End Function
    End Class
End Namespace
