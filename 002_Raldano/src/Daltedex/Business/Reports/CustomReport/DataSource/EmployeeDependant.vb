' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/EmployeeDependant.vb (the sibling line's report), in the Daltedex types.
Imports Raldano.Daltedex.Business.Reports.Views.Custom
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.HR
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities.Extensions
Namespace Daltedex.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' Lists the dependants of the employees chosen by FilterView as rows of the custom HR
    ''' EmployeeDependant view, one row per dependant record.
    ''' </summary>
    Public Class EmployeeDependant
        Inherits Base.Daltedex

        Public Sub New(ByRef DataContextParameter As EntityFramework.DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub


        ''' <summary>
        ''' Loads the dependants of the current cluster and property through
        ''' FunctionsModule.GetEmployeeDependants. It keeps those whose employee FilterView lists
        ''' and copies each one into a view row with the same field values, apart from the defaults
        ''' set for missing values.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            'Run query 
            '-------------
            Dim _EmployeeDependant = FunctionsModule.GetEmployeeDependants(DataContext, ClusterCode, PropertyCode)


            ' The join matches cluster, property and employee number together, so a dependant is
            ' kept only if its employee has a FilterView row, and appears once for each such row.
            ' A missing MonthsPerTicketEntitlement becomes 0, so a dependant with no value shows 0
            ' instead of a blank. The school type names are read through SchoolType only when
            ' SchoolTypeCode is set; otherwise both are Nothing. The query stays deferred until
            ' the ToList in the Return, so an empty source or no matching employee gives an empty
            ' list.
            Dim _Result = From EmployeeDependant In _EmployeeDependant
                       Join F In FilterView
                       On EmployeeDependant.ClusterCode Equals F.ClusterCode And
                          EmployeeDependant.PropertyCode Equals F.PropertyCode And
                          EmployeeDependant.EmployeeNumber Equals F.EmployeeNumber
                       Select New Reports.Views.Custom.HR.EmployeeDependant With {
                           .ClusterCode = EmployeeDependant.ClusterCode,
                           .PropertyCode = EmployeeDependant.PropertyCode,
                           .EmployeeNumber = EmployeeDependant.EmployeeNumber,
                           .DependantNumber = EmployeeDependant.DependantNumber,
                           .DependantName = EmployeeDependant.DependantName,
                           .DependantNameAlternate = EmployeeDependant.DependantNameAlternate,
                           .BirthDate = EmployeeDependant.BirthDate,
                           .BirthPlace = EmployeeDependant.BirthPlace,
                           .CoveredByMedicalInsurance = EmployeeDependant.MIBeneficiary,
                           .DICover = EmployeeDependant.DICover,
                           .OICover = EmployeeDependant.OICover,
                           .MIBeneficiary = EmployeeDependant.MIBeneficiary,
                           .MIBenefitDate = EmployeeDependant.MIBenefitDate,
                           .MINumber = EmployeeDependant.MINumber,
                           .DependantTypeCode = EmployeeDependant.DependantTypeCode,
                           .FullyCoveredByEmployee = EmployeeDependant.FullyCoveredByEmployee,
                           .FullyCoveredByEmployer = EmployeeDependant.FullyCoveredByEmployer,
                           .InformDate = EmployeeDependant.InformDate,
                           .Student = EmployeeDependant.Student,
                           .Unemployed = EmployeeDependant.Unemployed,
                           .EligibleForIncomeTaxExemption = EmployeeDependant.EligibleForIncometaxExemption,
                           .NationalNumber = EmployeeDependant.NationalNumber,
                           .MonthsPerTicketEntitlement = If(EmployeeDependant.MonthsPerTicketEntitlement.HasValue, EmployeeDependant.MonthsPerTicketEntitlement, 0),
                           .SchoolTypeCode = EmployeeDependant.SchoolTypeCode,
                           .SchoolTypeName = If(EmployeeDependant.SchoolTypeCode IsNot Nothing, EmployeeDependant.SchoolType.SchoolTypeName, Nothing),
                           .SchoolTypeNameAlternate = If(EmployeeDependant.SchoolTypeCode IsNot Nothing, EmployeeDependant.SchoolType.SchoolTypeNameAlternate, Nothing)
                       }


            'Return Values 
            '------------------
            Return _Result.ToList
        End Function
    End Class


End Namespace
