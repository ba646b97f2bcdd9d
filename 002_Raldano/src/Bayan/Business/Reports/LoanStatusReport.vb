' Defines a loan-status report on top of BayanReportBase. It registers its filter, print and
' option settings through Helper, supplies the layout bytes and titles, and builds the data source
' list. getDatasource first checks that ClusterCode, PropertyCode and SessionID are all non-empty,
' then adds the result of GetLoanStatusDS as the only data source. SelectedLoanTypes is read from
' FilterCriteiraObj on first access and cached after that. LoanInstallmentView and LoanView are
' plain row shapes keyed by ClusterCode, PropertyCode and LoanID.
Imports System.Data.Entity
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
Partial Public Class LoanStatusReport
    Inherits BayanReportBase

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()

    End Sub


    Public Overrides Sub RegisterSortingOptions()

    End Sub

    Public Overrides Sub RegisterDateOptions()

    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' The flags are combined with Or, so the helper gets one value selecting four lists:
        ' employees, admin units, occupations and employee types.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations Or MultiSelectionArrays.EmployeeTypes)
    End Sub

    Public Overrides Sub RegisterGroupingOptions()

    End Sub

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.LoanStatusReport)
    End Function

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return CStr(GetReportMainTitle(ReportEnum.LoanStatusReport, MainTitleDetailPartEnum.None))
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' All three values must be non-empty. A null or empty string in any one of them makes
            ' the filters invalid, and getDatasource then throws.
            Return Not String.IsNullOrEmpty(ClusterCode) AndAlso Not String.IsNullOrEmpty(PropertyCode) AndAlso Not String.IsNullOrEmpty(SessionID)
        End Get
    End Property

    Public Overrides ReadOnly Property ApplyLexicon As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowClosedLoans)
    End Sub

    Public Overrides Sub RegisterVariables()
        ' Adds the UseMultiCurrency value to ReportVariables under the key "UseMultiCurrency".
        ReportVariables.Add("UseMultiCurrency", UseMultiCurrency)
    End Sub

#Region "Filter Criteria"

    Dim _SelectedLoanTypes As List(Of Integer)
    Public ReadOnly Property SelectedLoanTypes As List(Of Integer)
        Get
            ' The list is built once, from the criteria and the lexicon's "LoanType" text, and
            ' then reused. Later changes to FilterCriteiraObj do not rebuild it.
            If _SelectedLoanTypes Is Nothing Then
                _SelectedLoanTypes = Helper.GetLoanTypeList(FilterCriteiraObj, Lexicon.GetLexiconText("LoanType"))
            End If
            Return _SelectedLoanTypes
        End Get
    End Property
#End Region

    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        Dim l As New List(Of System.Collections.IEnumerable)
        ' Invalid filters raise ReportException before GetLoanStatusDS is called.
        If ValidFilters = False Then
            Throw New ReportException()
        End If

        ' The returned list always holds exactly one entry.
        l.Add(GetLoanStatusDS())
        Return l

    End Function


    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing

    End Function


End Class

''' <summary>
''' One installment of a loan, identified by LoanID and InstallmentNumber within a cluster and
''' property code. CashPaid and PaidAmount are kept as separate amounts.
''' </summary>
Public Class LoanInstallmentView

    Property ClusterCode As String
    Property PropertyCode As String
    Property LoanID As Integer
    Property InstallmentNumber As Integer
    Property CashPaid As Decimal
    Property PaidAmount As Decimal

End Class

''' <summary>
''' One loan row that carries its type, its employee, the loan amount and the monthly payment.
''' </summary>
Public Class LoanView

    Property ClusterCode As String
    Property PropertyCode As String
    Property LoanID As Integer
    Property LoanTypeID As Integer
    Property LoanTypeName As String
    Property MonthlyPayment As Decimal
    Property LoanAmount As Decimal
    Property EmployeeNumber As String
    Property EmployeeName As String
End Class

End Namespace
