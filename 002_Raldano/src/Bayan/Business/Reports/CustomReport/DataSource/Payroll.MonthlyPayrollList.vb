' Collapses flat payroll view rows into summed rows, one per distinct combination of cluster,
' property, employee, pay month, descriptive employee, grade, occupation, currency and salary
' fields, and record type. Allowances, payroll and employer rows are also split by detail line,
' while deductions are not. Each function takes a sequence of view rows and returns a lazy LINQ
' query whose rows are new objects of the same view type. Only the key fields and Amount are set
' on them. The four functions share no state and do not call one another, so they can be used in
' any order.
Imports Raldano.Bayan.Business.Reports.Views.Custom.Payroll
Imports Raldano.Bayan.Common

Namespace Bayan.Business.Reports.CustomReport.DataSource

  Partial Public Class MonthlyPayrollList
    Inherits Base.MonthlyPayroll

    ''' <summary>
    ''' Builds the allowance sum for each employee, month, record type and detail line. Input rows
    ''' whose key fields all match become one output row, and its Amount is the total of their
    ''' amounts. Rows that differ in any key field stay apart, including a changed name translation,
    ''' salary figure or CanViewSalaries flag. An empty input gives an empty result.
    ''' </summary>
    Private Function GetAllowances(AllowanceView As IEnumerable(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)) As IEnumerable(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
      ' Grouping on many key fields uses value equality of every field together, and Nothing in a
      ' field matches Nothing in the same field. For example, two rows for one employee and month
      ' with the same DetailCode and amounts 100 and 50 become a single row with Amount 150. If
      ' their DetailCode values differ, they stay as two rows of 100 and 50. Output order follows
      ' the first time each key combination appears in AllowanceView. Only the listed keys and
      ' Amount are copied, so other properties of the view type keep whatever the constructor
      ' leaves in them.
      Dim AllowanceRecords = From Allowance In AllowanceView
                             Group Allowance By Allowance.ClusterCode,
                                              Allowance.PropertyCode,
                                              Allowance.EmployeeNumber,
                                              Allowance.EmployeeUnitID,
                                              Allowance.PayMonth,
                                              Allowance.EmployeeShortName,
                                              Allowance.EmployeeShortNameAlternate,
                                              Allowance.EmployeeStandardName,
                                              Allowance.EmployeeStandardNameAlternate,
                                              Allowance.EmployeeFullName,
                                              Allowance.EmployeeFullNameAlternate,
                                              Allowance.GradeCode,
                                              Allowance.GradeName,
                                              Allowance.GradeNameAlternate,
                                              Allowance.OccupationCode,
                                              Allowance.OccupationName,
                                              Allowance.OccupationNameAlternate,
                                              Allowance.EmployeeTypeCode,
                                              Allowance.EmployeeTypeName,
                                              Allowance.EmployeeTypeNameAlternate,
                                              Allowance.EmployeeStateCode,
                                              Allowance.EmployeeStateName,
                                              Allowance.EmployeeStateNameAlternate,
                                              Allowance.CurrencyCode,
                                              Allowance.CurrencyName,
                                              Allowance.CurrencyNameAlternate,
                                              Allowance.CurrencyDecimals,
                                              Allowance.CurrencyFormat,
                                              Allowance.StartDate,
                                              Allowance.StartBasicSalary,
                                              Allowance.CurrentBasicSalary,
                                              Allowance.Archived,
                                              Allowance.TerminationDate,
                                              Allowance.CanViewSalaries,
                                              Allowance.RecordTypeCode,
                                              Allowance.RecordTypeName,
                                              Allowance.RecordTypeNameAlternate,
                                              Allowance.DetailCode,
                                              Allowance.DetailName,
                                              Allowance.DetailNameAlternate
                             Into Group
                             Select New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll With
                                          {
                                            .ClusterCode = ClusterCode,
                                            .PropertyCode = PropertyCode,
                                            .EmployeeNumber = EmployeeNumber,
                                            .EmployeeUnitID = EmployeeUnitID,
                                            .PayMonth = PayMonth,
                                            .EmployeeShortName = EmployeeShortName,
                                            .EmployeeShortNameAlternate = EmployeeShortNameAlternate,
                                            .EmployeeStandardName = EmployeeStandardName,
                                            .EmployeeStandardNameAlternate = EmployeeStandardNameAlternate,
                                            .EmployeeFullName = EmployeeFullName,
                                            .EmployeeFullNameAlternate = EmployeeFullNameAlternate,
                                            .GradeCode = GradeCode,
                                            .GradeName = GradeName,
                                            .GradeNameAlternate = GradeNameAlternate,
                                            .OccupationCode = OccupationCode,
                                            .OccupationName = OccupationName,
                                            .OccupationNameAlternate = OccupationNameAlternate,
                                            .EmployeeTypeCode = EmployeeTypeCode,
                                            .EmployeeTypeName = EmployeeTypeName,
                                            .EmployeeTypeNameAlternate = EmployeeTypeNameAlternate,
                                            .EmployeeStateCode = EmployeeStateCode,
                                            .EmployeeStateName = EmployeeStateName,
                                            .EmployeeStateNameAlternate = EmployeeStateNameAlternate,
                                            .CurrencyCode = CurrencyCode,
                                            .CurrencyName = CurrencyName,
                                            .CurrencyNameAlternate = CurrencyNameAlternate,
                                            .CurrencyDecimals = CurrencyDecimals,
                                            .CurrencyFormat = CurrencyFormat,
                                            .StartDate = StartDate,
                                            .StartBasicSalary = StartBasicSalary,
                                            .CurrentBasicSalary = CurrentBasicSalary,
                                            .Archived = Archived,
                                            .TerminationDate = TerminationDate,
                                            .CanViewSalaries = CanViewSalaries,
                                            .RecordTypeCode = RecordTypeCode,
                                            .RecordTypeName = RecordTypeName,
                                            .RecordTypeNameAlternate = RecordTypeNameAlternate,
                                            .DetailCode = DetailCode,
                                            .DetailName = DetailName,
                                            .DetailNameAlternate = DetailNameAlternate,
                                            .Amount = Group.Sum(Function(GroupedRecord) GroupedRecord.Amount)
                                          }
      ' The query runs lazily, so nothing is grouped until the caller enumerates the result. Each
      ' enumeration reads AllowanceView again and builds new objects. Changes made to the source
      ' before enumeration show up in the sums.
      Return AllowanceRecords
    End Function

    ''' <summary>
    ''' Sums payroll view rows with the same key fields as GetAllowances, detail code and names
    ''' included, so each detail line of an employee's month stays its own row. Every output row
    ''' carries the total Amount of the input rows that share all forty key values.
    ''' </summary>
    Private Function GetPayroll(PayrollView As IEnumerable(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)) As IEnumerable(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)

      ' Each group is never empty, so the Sum call always has at least one amount to add. A group
      ' with a single row reproduces that row's Amount unchanged. Because StartBasicSalary,
      ' CurrentBasicSalary, Archived and TerminationDate are keys, rows for one employee and month
      ' that disagree on them give separate output rows, not one total. Group order follows the
      ' first appearance of each key in PayrollView.
      Dim PayrollRecords = From Payroll In PayrollView
                           Group Payroll By Payroll.ClusterCode,
                                            Payroll.PropertyCode,
                                            Payroll.EmployeeNumber,
                                            Payroll.EmployeeUnitID,
                                            Payroll.PayMonth,
                                            Payroll.EmployeeShortName,
                                            Payroll.EmployeeShortNameAlternate,
                                            Payroll.EmployeeStandardName,
                                            Payroll.EmployeeStandardNameAlternate,
                                            Payroll.EmployeeFullName,
                                            Payroll.EmployeeFullNameAlternate,
                                            Payroll.GradeCode,
                                            Payroll.GradeName,
                                            Payroll.GradeNameAlternate,
                                            Payroll.OccupationCode,
                                            Payroll.OccupationName,
                                            Payroll.OccupationNameAlternate,
                                            Payroll.EmployeeTypeCode,
                                            Payroll.EmployeeTypeName,
                                            Payroll.EmployeeTypeNameAlternate,
                                            Payroll.EmployeeStateCode,
                                            Payroll.EmployeeStateName,
                                            Payroll.EmployeeStateNameAlternate,
                                            Payroll.CurrencyCode,
                                            Payroll.CurrencyName,
                                            Payroll.CurrencyNameAlternate,
                                            Payroll.CurrencyDecimals,
                                            Payroll.CurrencyFormat,
                                            Payroll.StartDate,
                                            Payroll.StartBasicSalary,
                                            Payroll.CurrentBasicSalary,
                                            Payroll.Archived,
                                            Payroll.TerminationDate,
                                            Payroll.CanViewSalaries,
                                            Payroll.RecordTypeCode,
                                            Payroll.RecordTypeName,
                                            Payroll.RecordTypeNameAlternate,
                                            Payroll.DetailCode,
                                            Payroll.DetailName,
                                            Payroll.DetailNameAlternate
                             Into Group
                             Select New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll With
                                          {
                                            .ClusterCode = ClusterCode,
                                            .PropertyCode = PropertyCode,
                                            .EmployeeNumber = EmployeeNumber,
                                            .EmployeeUnitID = EmployeeUnitID,
                                            .PayMonth = PayMonth,
                                            .EmployeeShortName = EmployeeShortName,
                                            .EmployeeShortNameAlternate = EmployeeShortNameAlternate,
                                            .EmployeeStandardName = EmployeeStandardName,
                                            .EmployeeStandardNameAlternate = EmployeeStandardNameAlternate,
                                            .EmployeeFullName = EmployeeFullName,
                                            .EmployeeFullNameAlternate = EmployeeFullNameAlternate,
                                            .GradeCode = GradeCode,
                                            .GradeName = GradeName,
                                            .GradeNameAlternate = GradeNameAlternate,
                                            .OccupationCode = OccupationCode,
                                            .OccupationName = OccupationName,
                                            .OccupationNameAlternate = OccupationNameAlternate,
                                            .EmployeeTypeCode = EmployeeTypeCode,
                                            .EmployeeTypeName = EmployeeTypeName,
                                            .EmployeeTypeNameAlternate = EmployeeTypeNameAlternate,
                                            .EmployeeStateCode = EmployeeStateCode,
                                            .EmployeeStateName = EmployeeStateName,
                                            .EmployeeStateNameAlternate = EmployeeStateNameAlternate,
                                            .CurrencyCode = CurrencyCode,
                                            .CurrencyName = CurrencyName,
                                            .CurrencyNameAlternate = CurrencyNameAlternate,
                                            .CurrencyDecimals = CurrencyDecimals,
                                            .CurrencyFormat = CurrencyFormat,
                                            .StartDate = StartDate,
                                            .StartBasicSalary = StartBasicSalary,
                                            .CurrentBasicSalary = CurrentBasicSalary,
                                            .Archived = Archived,
                                            .TerminationDate = TerminationDate,
                                            .CanViewSalaries = CanViewSalaries,
                                            .RecordTypeCode = RecordTypeCode,
                                            .RecordTypeName = RecordTypeName,
                                            .RecordTypeNameAlternate = RecordTypeNameAlternate,
                                            .DetailCode = DetailCode,
                                            .DetailName = DetailName,
                                            .DetailNameAlternate = DetailNameAlternate,
                                            .Amount = Group.Sum(Function(GroupedRecord) GroupedRecord.Amount)
                                          }

      ' The returned query is deferred. Enumerating it twice repeats the grouping and gives new
      ' Payroll objects each time, so edits to one enumeration's rows are not seen in the next.
      Return PayrollRecords
    End Function

    ''' <summary>
    ''' Sums deductions per employee, month and record type, without separating detail lines.
    ''' DetailCode, DetailName and DetailNameAlternate are neither grouped on nor copied. Every
    ''' deduction detail within the same record type is therefore folded into one row, and the
    ''' detail properties of that row keep their constructor values.
    ''' </summary>
    Private Function GetDeductions(DeductionView As IEnumerable(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)) As IEnumerable(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
      ' The key list stops at RecordTypeNameAlternate. For example, three deduction rows for one
      ' employee and month with the same record type but different detail codes and amounts 20, 30
      ' and 5 give one row with Amount 55. The same three rows passed to GetAllowances would give
      ' three rows. Rows differing in any other listed key, such as currency or grade, still form
      ' separate groups. The order of groups follows their first appearance in DeductionView.
      Dim DeductionsRecords = From Deduction In DeductionView
                              Group Deduction By Deduction.ClusterCode,
                                                 Deduction.PropertyCode,
                                                 Deduction.EmployeeNumber,
                                                 Deduction.EmployeeUnitID,
                                                 Deduction.PayMonth,
                                                 Deduction.EmployeeShortName,
                                                 Deduction.EmployeeShortNameAlternate,
                                                 Deduction.EmployeeStandardName,
                                                 Deduction.EmployeeStandardNameAlternate,
                                                 Deduction.EmployeeFullName,
                                                 Deduction.EmployeeFullNameAlternate,
                                                 Deduction.GradeCode,
                                                 Deduction.GradeName,
                                                 Deduction.GradeNameAlternate,
                                                 Deduction.OccupationCode,
                                                 Deduction.OccupationName,
                                                 Deduction.OccupationNameAlternate,
                                                 Deduction.EmployeeTypeCode,
                                                 Deduction.EmployeeTypeName,
                                                 Deduction.EmployeeTypeNameAlternate,
                                                 Deduction.EmployeeStateCode,
                                                 Deduction.EmployeeStateName,
                                                 Deduction.EmployeeStateNameAlternate,
                                                 Deduction.CurrencyCode,
                                                 Deduction.CurrencyName,
                                                 Deduction.CurrencyNameAlternate,
                                                 Deduction.CurrencyDecimals,
                                                 Deduction.CurrencyFormat,
                                                 Deduction.StartDate,
                                                 Deduction.StartBasicSalary,
                                                 Deduction.CurrentBasicSalary,
                                                 Deduction.Archived,
                                                 Deduction.TerminationDate,
                                                 Deduction.CanViewSalaries,
                                                 Deduction.RecordTypeCode,
                                                 Deduction.RecordTypeName,
                                                 Deduction.RecordTypeNameAlternate
                              Into Group
                              Select New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll With
                                           {
                                             .ClusterCode = ClusterCode,
                                             .PropertyCode = PropertyCode,
                                             .EmployeeNumber = EmployeeNumber,
                                             .EmployeeUnitID = EmployeeUnitID,
                                             .PayMonth = PayMonth,
                                             .EmployeeShortName = EmployeeShortName,
                                             .EmployeeShortNameAlternate = EmployeeShortNameAlternate,
                                             .EmployeeStandardName = EmployeeStandardName,
                                             .EmployeeStandardNameAlternate = EmployeeStandardNameAlternate,
                                             .EmployeeFullName = EmployeeFullName,
                                             .EmployeeFullNameAlternate = EmployeeFullNameAlternate,
                                             .GradeCode = GradeCode,
                                             .GradeName = GradeName,
                                             .GradeNameAlternate = GradeNameAlternate,
                                             .OccupationCode = OccupationCode,
                                             .OccupationName = OccupationName,
                                             .OccupationNameAlternate = OccupationNameAlternate,
                                             .EmployeeTypeCode = EmployeeTypeCode,
                                             .EmployeeTypeName = EmployeeTypeName,
                                             .EmployeeTypeNameAlternate = EmployeeTypeNameAlternate,
                                             .EmployeeStateCode = EmployeeStateCode,
                                             .EmployeeStateName = EmployeeStateName,
                                             .EmployeeStateNameAlternate = EmployeeStateNameAlternate,
                                             .CurrencyCode = CurrencyCode,
                                             .CurrencyName = CurrencyName,
                                             .CurrencyNameAlternate = CurrencyNameAlternate,
                                             .CurrencyDecimals = CurrencyDecimals,
                                             .CurrencyFormat = CurrencyFormat,
                                             .StartDate = StartDate,
                                             .StartBasicSalary = StartBasicSalary,
                                             .CurrentBasicSalary = CurrentBasicSalary,
                                             .Archived = Archived,
                                             .TerminationDate = TerminationDate,
                                             .CanViewSalaries = CanViewSalaries,
                                             .RecordTypeCode = RecordTypeCode,
                                             .RecordTypeName = RecordTypeName,
                                             .RecordTypeNameAlternate = RecordTypeNameAlternate,
                                             .Amount = Group.Sum(Function(GroupedRecord) GroupedRecord.Amount)
                                           }

      ' The query is returned without being run, so grouping and summing take place each time the
      ' caller enumerates DeductionsRecords.
      Return DeductionsRecords
    End Function

    ''' <summary>
    ''' Sums employer rows per employee, month, record type and detail line, using the same forty
    ''' keys as GetAllowances and GetPayroll. Each output row has its EmployerRecords property
    ''' explicitly set to Nothing, so no nested employer collection travels with the summed row.
    ''' </summary>
    Private Function GetEmployer(EmployerView As IEnumerable(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)) As IEnumerable(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
      ' The grouped rows are named EmployerGroup instead of the default Group, and the Sum reads
      ' from that name. Renaming it requires changing the Amount line to match. For example, two
      ' employer rows with identical keys and amounts 75 and 25 give one row with Amount 100 and
      ' EmployerRecords set to Nothing. Output order follows the first time each key combination
      ' appears in EmployerView.
      Dim Employeres = From Employer In EmployerView
                       Group Employer By Employer.ClusterCode,
                                         Employer.PropertyCode,
                                         Employer.EmployeeNumber,
                                          Employer.EmployeeUnitID,
                                         Employer.PayMonth,
                                         Employer.EmployeeShortName,
                                         Employer.EmployeeShortNameAlternate,
                                         Employer.EmployeeStandardName,
                                         Employer.EmployeeStandardNameAlternate,
                                         Employer.EmployeeFullName,
                                         Employer.EmployeeFullNameAlternate,
                                         Employer.GradeCode,
                                         Employer.GradeName,
                                         Employer.GradeNameAlternate,
                                         Employer.OccupationCode,
                                         Employer.OccupationName,
                                         Employer.OccupationNameAlternate,
                                         Employer.EmployeeTypeCode,
                                         Employer.EmployeeTypeName,
                                         Employer.EmployeeTypeNameAlternate,
                                         Employer.EmployeeStateCode,
                                         Employer.EmployeeStateName,
                                         Employer.EmployeeStateNameAlternate,
                                         Employer.CurrencyCode,
                                         Employer.CurrencyName,
                                         Employer.CurrencyNameAlternate,
                                         Employer.CurrencyDecimals,
                                         Employer.CurrencyFormat,
                                         Employer.StartDate,
                                         Employer.StartBasicSalary,
                                         Employer.CurrentBasicSalary,
                                         Employer.Archived,
                                         Employer.TerminationDate,
                                         Employer.CanViewSalaries,
                                         Employer.RecordTypeCode,
                                         Employer.RecordTypeName,
                                         Employer.RecordTypeNameAlternate,
                                         Employer.DetailCode,
                                         Employer.DetailName,
                                         Employer.DetailNameAlternate
                       Into EmployerGroup = Group
                       Select New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll With
                                    {
                                      .ClusterCode = ClusterCode,
                                      .PropertyCode = PropertyCode,
                                       .EmployeeNumber = EmployeeNumber,
                                       .EmployeeUnitID = EmployeeUnitID,
                                      .PayMonth = PayMonth,
                                      .EmployeeShortName = EmployeeShortName,
                                      .EmployeeShortNameAlternate = EmployeeShortNameAlternate,
                                      .EmployeeStandardName = EmployeeStandardName,
                                      .EmployeeStandardNameAlternate = EmployeeStandardNameAlternate,
                                      .EmployeeFullName = EmployeeFullName,
                                      .EmployeeFullNameAlternate = EmployeeFullNameAlternate,
                                      .GradeCode = GradeCode,
                                      .GradeName = GradeName,
                                      .GradeNameAlternate = GradeNameAlternate,
                                      .OccupationCode = OccupationCode,
                                      .OccupationName = OccupationName,
                                      .OccupationNameAlternate = OccupationNameAlternate,
                                      .EmployeeTypeCode = EmployeeTypeCode,
                                      .EmployeeTypeName = EmployeeTypeName,
                                      .EmployeeTypeNameAlternate = EmployeeTypeNameAlternate,
                                      .EmployeeStateCode = EmployeeStateCode,
                                      .EmployeeStateName = EmployeeStateName,
                                      .EmployeeStateNameAlternate = EmployeeStateNameAlternate,
                                      .CurrencyCode = CurrencyCode,
                                      .CurrencyName = CurrencyName,
                                      .CurrencyNameAlternate = CurrencyNameAlternate,
                                      .CurrencyDecimals = CurrencyDecimals,
                                      .CurrencyFormat = CurrencyFormat,
                                      .StartDate = StartDate,
                                      .StartBasicSalary = StartBasicSalary,
                                      .CurrentBasicSalary = CurrentBasicSalary,
                                      .Archived = Archived,
                                      .TerminationDate = TerminationDate,
                                      .CanViewSalaries = CanViewSalaries,
                                      .RecordTypeCode = RecordTypeCode,
                                      .RecordTypeName = RecordTypeName,
                                      .RecordTypeNameAlternate = RecordTypeNameAlternate,
                                      .DetailCode = DetailCode,
                                      .DetailName = DetailName,
                                      .DetailNameAlternate = DetailNameAlternate,
                                      .Amount = EmployerGroup.Sum(Function(GroupedRecord) GroupedRecord.Amount),
                                      .EmployerRecords = Nothing
                                    }

      ' Like the other functions, this returns a deferred query. EmployerView is read only when
      ' the result is enumerated, and every enumeration creates new Payroll objects.
      Return Employeres
    End Function
  End Class
End Namespace
