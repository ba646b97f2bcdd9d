Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' Employee profile data source: the warnings of the employees in FilterView, laid out as the
    ''' warning report's rows (data set "Warning").
    ''' </summary>
    Public Class EmployeeWarning
        Inherits Base.Daltedex

        ''' <summary>
        ''' Adds no fields of its own. All three arguments go straight to the base class.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' A warning is kept when cluster, property and employee number match a filter row.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' Loaded once into a list, so the join below runs in memory against rows already
            ' fetched.
            Dim Filter = FilterView.ToList()
            ' The Where on the current cluster and property runs in the database, and ToList loads
            ' the result. After that, the join, the If() checks and the CInt conversion are plain
            ' in-memory code. The join pairs each warning with every matching filter row, so a
            ' duplicated filter row gives duplicated report rows. For example, an employee listed
            ' twice in the filter with 3 warnings yields 6 rows. Type and reason names are Nothing
            ' when their navigation is missing. WFRequestID stays Nothing when it has no value.
            Return (From Warning In DataContext.Set(Of Entities.EmployeeWarning)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode).ToList()
                    Join F In Filter On Warning.ClusterCode Equals F.ClusterCode And
                                        Warning.PropertyCode Equals F.PropertyCode And
                                        Warning.EmployeeNumber Equals F.EmployeeNumber
                    Select New Reports.Views.Custom.HR.Warning With {
                        .ClusterCode = Warning.ClusterCode,
                        .PropertyCode = Warning.PropertyCode,
                        .EmployeeNumber = Warning.EmployeeNumber,
                        .WarningDate = Warning.WarningDate,
                        .WarningTypeCode = Warning.WarningTypeCode,
                        .WarningTypeName = If(Warning.WarningType Is Nothing, Nothing, Warning.WarningType.WarningTypeName),
                        .WarningTypeNameAlternate = If(Warning.WarningType Is Nothing, Nothing, Warning.WarningType.WarningTypeNameAlternate),
                        .WarningReasonCode = Warning.WarningReasonCode,
                        .WarningReasonName = If(Warning.WarningReason Is Nothing, Nothing, Warning.WarningReason.WarningReasonName),
                        .WarningReasonNameAlternate = If(Warning.WarningReason Is Nothing, Nothing, Warning.WarningReason.WarningReasonNameAlternate),
                        .WFRequestID = If(Warning.WFRequestID.HasValue, CInt(Warning.WFRequestID.Value), New Integer?()),
                        .RequestByPropertyCode = Warning.RequestedByPropertyCode,
                        .RequestedByEmployeeNumber = Warning.RequestedByNumber,
                        .WarningDocumentType = Warning.WarningDocumentType,
                        .WarningDocument = Warning.WarningDocument,
                        .WarningDescription = Warning.WarningDescription}).ToList()
        End Function
    End Class
End Namespace
