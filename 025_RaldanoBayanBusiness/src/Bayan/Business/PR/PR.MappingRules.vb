Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.SystemViews

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The property's vacation type mapping rules as mapping rules for GetBOEmployeesRule, in
        ''' RuleNumber order (as the deduction rules of the employer share voucher, PR.ReceivablesAndEmployerShareDetails).
        ''' </summary>
        Private Function GetBOVacationTypeMappingRulesView(ByVal STManager As Interfaces.ST.IST, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOMappingRule)
            ' The rules are sorted by RuleNumber before they are projected, so callers get them in
            ' ascending RuleNumber order. Each vacation type mapping becomes exactly one
            ' BOMappingRule, with none dropped or merged. The projection copies the scope fields
            ' (vacation type, unit, employee type, grade, occupation and employee, each with its
            ' collection ID) and the credit and debit account numbers and T-values unchanged.
            Return STManager.GetBOVacationTypeMappings(ClusterCode, PropertyCode).OrderBy(Function(x) x.RuleNumber).Select(Function(R) New BOMappingRule With {
                .RuleNumber = R.RuleNumber, .VacationTypeCode = R.VacationTypeCode, .VacationTypeCollectionID = R.VacationTypeCollectionID,
                .UnitID = R.UnitID, .UnitCollectionID = R.UnitCollectionID, .EmployeeTypeCode = R.EmployeeTypeCode, .EmployeeTypeCollectionID = R.EmployeeTypeCollectionID,
                .GradeCode = R.GradeCode, .GradeCollectionID = R.GradeCollectionID, .OccupationCode = R.OccupationCode, .OccupationCollectionID = R.OccupationCollectionID,
                .EmployeeNumber = R.EmployeeNumber, .EmployeeCollectionID = R.EmployeeCollectionID,
                .CRAccountNumber = R.CRAccountNumber, .CRTvalues = R.CRTValues, .DBAccountNumber = R.DBAccountNumber, .DBTValues = R.DBTValues})
        End Function

    End Class

End Namespace
