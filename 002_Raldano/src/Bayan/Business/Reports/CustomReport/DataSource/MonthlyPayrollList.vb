' Extends the monthly payroll data source with per-report settings, filling them either with fixed
' defaults in design view or from the filter criteria through Helper at run time.
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base

Namespace Bayan.Business.Reports.CustomReport.DataSource

	Partial Public Class MonthlyPayrollList
		Inherits Base.MonthlyPayroll


#Region "Declare"
		''' <summary>
		''' Starts as an empty list; in design view the codes C and T are added to it, otherwise the
		''' whole list is replaced by Helper's result.
		''' </summary>
		Private EmployeeStatus As New List(Of String)
		Private HideZeroColumns As Boolean
		Private HideZeroRecords As Boolean
		Private ReportTag As String
        Private ReportIndex As Integer
		Private ReportType As ReportType
#End Region


#Region "Masters"
        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean, ByVal ReportTagParameter As String, ByVal ReportIndexParameter As Integer)
			MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesginViewParameter)

			' In design view ReportIndexParameter is ignored, so ReportIndex keeps its default of
			' 0.
			If DesginView Then
				EmployeeStatus.Add("C")
				EmployeeStatus.Add("T")
				HideZeroColumns = False
				HideZeroRecords = False
				ReportTag = ReportTagParameter
				ReportType = ReportType.Detailed
			Else
				' The assignment replaces the list created at declaration rather than adding to
				' it.
				Me.EmployeeStatus = Helper.GetEmployeeStatus(FilterCriteiraObj)
				Me.HideZeroColumns = Helper.GetShowHideZeroColumns(FilterCriteiraObj)
				Me.HideZeroRecords = Helper.getHideZeroRecords(FilterCriteiraObj)
				ReportTag = ReportTagParameter
                ReportIndex = ReportIndexParameter
				Me.ReportType = Helper.GetReportView(FilterCriteiraObj)
			End If
		End Sub
#End Region


	End Class
End Namespace
