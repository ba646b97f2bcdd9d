' Adds up a property family allowance's fixed amount once for each dependant who qualifies, then
' rounds the total to the salary decimals using the caller's rounding method.
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Calculate Family Allowance"

        ' Methods
        Private Function CalculateFamilyAllowance(dependants As List(Of EmployeeDependant), dependantEffectiveDate As Date, familyAllowance As PropertyAllowance, salariesDecimals As Integer, roundingMethod As MidpointRounding) As Decimal
            ' A dependant qualifies by relation code or by dependant type code, whichever the
            ' allowance sets, so an allowance with neither gives 0. Age is days divided by 365 as
            ' a fraction, and MaxAge is a strict bound: 3650 days gives 10.0, which fails MaxAge
            ' 10. When the allowance has a school type, dependants with no school type are left
            ' out.
            Return Math.Round(
                    (From D In dependants _
                     Let Age = DateDiff(DateInterval.Day, D.BirthDate, dependantEffectiveDate) / 365
                     Where ((Not familyAllowance.DependantRelationCode Is Nothing AndAlso D.DependantType.DependantRelationCode = familyAllowance.DependantRelationCode) _
                               OrElse (Not familyAllowance.DependantTypeCode Is Nothing AndAlso D.DependantTypeCode = familyAllowance.DependantTypeCode)) _
                     AndAlso (Not familyAllowance.MaxAge.HasValue OrElse Age < familyAllowance.MaxAge.Value) _
                     AndAlso (familyAllowance.SchoolTypeCode Is Nothing _
                               OrElse (Not D.SchoolTypeCode Is Nothing AndAlso D.SchoolTypeCode = familyAllowance.SchoolTypeCode))
                     Select familyAllowance.Amount).Sum, salariesDecimals, roundingMethod)
        End Function

#End Region

    End Class
End Namespace
