Namespace Bayan.Business.Reports

    Partial Public Class NewHireRequestReport

        ''' <summary>The dependants of the requests' employees, as the employee dependant source gives them.</summary>
        Function GetEmployeeDependantsDataSource() As IEnumerable
            Return CType(New CustomReport.DataSource.EmployeeDependant(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = RequestFilterView}.GetDataSource(), IEnumerable)
        End Function

        ''' <summary>The vacation entitlements of the requests' employees.</summary>
        Function GetVacationEntitlementDataSource() As IEnumerable
            Return CType(New CustomReport.DataSource.EmployeeVacationEntitlement(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = RequestFilterView}.GetDataSource(), IEnumerable)
        End Function

        ''' <summary>The profile allowances of the requests' employees.</summary>
        Function GetEmployeeProfileAllowanceDataSource() As IEnumerable
            Return CType(New CustomReport.DataSource.EmployeeProfileAllowance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = RequestFilterView}.GetDataSource(), IEnumerable)
        End Function

    End Class

End Namespace
