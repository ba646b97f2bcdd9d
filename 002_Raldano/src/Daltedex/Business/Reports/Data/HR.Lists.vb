' Data methods of the Daltedex HR list reports: each reads
' the report's rows from the entities for the employees in the report's filter view.
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports

Partial Public Class Warning
    ''' <summary>
    ''' One row per warning of the property's employees in the filter view, with the type and reason names.
    ''' </summary>
    Private Function GetWarningsReport() As List(Of Views.BuiltIn.HR.Warning)
        ' The filter view is turned into a list so that the Filter.Any test below runs in memory
        ' against each warning. Each warning is compared with every filter row, so the cost grows
        ' as warnings times filter rows.
        Dim Filter = GetFilterView(True).ToList()
        ' The repository result is materialized before the Where, so filtering, ordering and the
        ' Nothing checks all run in memory. A warning is kept only when cluster, property and
        ' employee number all match one filter row. A warning with no type or reason gets Nothing
        ' names instead of failing, and a missing request ID stays Nothing.
        Return (From W In HR.GetEmployeeWarningsByPropertyCode(ClusterCode, PropertyCode).ToList()
                Where Filter.Any(Function(F) F.ClusterCode = W.ClusterCode AndAlso F.PropertyCode = W.PropertyCode AndAlso F.EmployeeNumber = W.EmployeeNumber)
                Order By W.EmployeeNumber, W.WarningDate
                Select New Views.BuiltIn.HR.Warning With {
                    .ClusterCode = W.ClusterCode, .PropertyCode = W.PropertyCode, .EmployeeNumber = W.EmployeeNumber,
                    .WarningDate = W.WarningDate,
                    .WarningTypeCode = W.WarningTypeCode,
                    .WarningTypeName = If(W.WarningType Is Nothing, Nothing, W.WarningType.WarningTypeName),
                    .WarningTypeNameAlternate = If(W.WarningType Is Nothing, Nothing, W.WarningType.WarningTypeNameAlternate),
                    .WarningReasonCode = W.WarningReasonCode,
                    .WarningReasonName = If(W.WarningReason Is Nothing, Nothing, W.WarningReason.WarningReasonName),
                    .WarningReasonNameAlternate = If(W.WarningReason Is Nothing, Nothing, W.WarningReason.WarningReasonNameAlternate),
                    .WFRequestID = If(W.WFRequestID.HasValue, CInt(W.WFRequestID.Value), New Integer?()),
                    .RequestByPropertyCode = W.RequestedByPropertyCode,
                    .RequestedByEmployeeNumber = W.RequestedByNumber,
                    .WarningDescription = W.WarningDescription}).ToList()
    End Function
End Class

Partial Public Class RecognitionReport
    ''' <summary>
    ''' One row per recognition of the property's employees in the filter view, with the reason names.
    ''' </summary>
    Private Function GetRecognitonReport() As List(Of Views.BuiltIn.HR.Recognition)
        ' This is the same in-memory filter list as the warnings report. Recognitions outside it
        ' are dropped by the three-part key match.
        Dim Filter = GetFilterView(True).ToList()
        ' Rows are sorted by employee and then by date. A missing recognition reason leaves both
        ' reason names as Nothing rather than stopping the report.
        Return (From R In HR.GetEmployeeRecognitionsByPropertyCode(ClusterCode, PropertyCode).ToList()
                Where Filter.Any(Function(F) F.ClusterCode = R.ClusterCode AndAlso F.PropertyCode = R.PropertyCode AndAlso F.EmployeeNumber = R.EmployeeNumber)
                Order By R.EmployeeNumber, R.RecognitionDate
                Select New Views.BuiltIn.HR.Recognition With {
                    .ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber,
                    .RecognitionDate = R.RecognitionDate,
                    .RecognitionReasonCode = R.RecognitionReasonCode,
                    .RecognitionReasonName = If(R.RecognitionReason Is Nothing, Nothing, R.RecognitionReason.RecognitionReasonName),
                    .RecognitionReasonNameAlternate = If(R.RecognitionReason Is Nothing, Nothing, R.RecognitionReason.RecognitionReasonNameAlternate),
                    .WFRequestID = If(R.WFRequestID.HasValue, CInt(R.WFRequestID.Value), New Integer?()),
                    .RequestByPropertyCode = R.RequestedByPropertyCode,
                    .RequestedByEmployeeNumber = R.RequestedByNumber,
                    .RecognitionDescription = R.RecognitionDescription}).ToList()
    End Function
End Class

Partial Public Class EmployeeVacationDetailsReport
    ''' <summary>
    ''' The vacations of the employees in the filter view that start within FromDate..ToDate, one row a
    ''' vacation, with the employees' names and units.
    ''' </summary>
    Private Function GetEmployeeVacationDetailsDS() As List(Of EmployeeVacationDetailsView)
        ' The filter is a materialized list because the Join below pairs each vacation with its
        ' filter row in memory.
        Dim Filter = GetFilterView(True).ToList()
        ' Both FromDate and ToDate must have values, because .Value on an empty nullable throws.
        ' .Date drops the time of day, so a FromDate of 5 March 14:00 becomes 5 March 00:00.
        Dim FirstDay = FromDate.Value.Date, LastDay = ToDate.Value.Date
        ' The date range is checked before ToList, and then the Join keeps only vacations whose
        ' employee is in the filter. The unit, employee type, occupation and salary-view right are
        ' taken from the matching filter row. If two filter rows share a key, the vacation appears
        ' once for each of them. The vacation type name follows DisplayAlternateNames.
        Dim Rows = (From V In HR.GetEmployeeVacationsByPropertyCode(ClusterCode, PropertyCode).
                        Where(Function(V) V.StartDate >= FirstDay AndAlso V.StartDate <= LastDay).ToList()
                    Join F In Filter On F.ClusterCode Equals V.ClusterCode And F.PropertyCode Equals V.PropertyCode And F.EmployeeNumber Equals V.EmployeeNumber
                    Order By V.EmployeeNumber, V.StartDate
                    Select New EmployeeVacationDetailsView With {
                        .ClusterCode = V.ClusterCode, .PropertyCode = V.PropertyCode, .EmployeeNumber = V.EmployeeNumber,
                        .UnitID = F.UnitID, .EmployeeTypeCode = F.EmployeeTypeCode, .OccupationCode = F.OccupationCode, .CanViewSalaries = F.CanViewSalaries,
                        .VacationTypeCode = V.VacationTypeCode,
                        .VacationTypeName = If(V.VacationType Is Nothing, Nothing, If(DisplayAlternateNames, V.VacationType.VacationTypeNameAlternate, V.VacationType.VacationTypeName)),
                        .EndDate = V.EndDate, .VacationDays = V.VacationDays,
                        .VacationDescription = V.VacationDescription, .DocumentNumber = V.DocumentNumber}).ToList()
        ' The helper is built over the same Rows list that this method returns.
        Dim HelperClass = GetEmployeeHelperClass(Rows)
        HelperClass.ApplyEmployeeName = True
        ' Both switches are set before Execute so that the run applies employee names and the
        ' three unit levels.
        HelperClass.ApplyThreeLevelView = True
        HelperClass.Execute()
        ' The list is returned after Execute, so the result carries whatever the helper filled
        ' into these rows.
        Return Rows
    End Function
End Class

End Namespace
