' Builds the employee name column: a wide, left-aligned cell that answers sort requests and offers
' only a Count summary. Sorting by employee number or by name yields an expression for the
' processing table. The summary list is filled lazily through the base property.
Imports Pr = Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Reports
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Namespace Bayan.Business.Reports

    Public Class EmployeeNameRunTimeDataCell
        Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.EmployeeName
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As Reports.CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.EmployeeReportA4Portrait)
                    ' The cached default is widened to 5 on the first read only.
                    _CellSize.Width = 5
                End If
                Return _CellSize
            End Get
        End Property

        ''' <summary>
        ''' The result does not depend on this column: EmployeeNumber returns the enum name
        ''' "EmployeeNumber", EmployeeName returns "EmployeeName", and any other option falls
        ''' through to Nothing.
        ''' </summary>
        Public Overrides Function GetSortOrder(ByVal SortOrder As ReportSortingOption) As String
            Select Case SortOrder
                Case ReportSortingOption.EmployeeNumber
                    Return ReportProcessingMethod.FieldType.EmployeeNumber.ToString()
                Case ReportSortingOption.EmployeeName
                    Return ReportProcessingMethod.FieldType.EmployeeName.ToString()
            End Select
            Return Nothing
        End Function

        Protected Overrides ReadOnly Property HeaderCaption() As HeaderCaption
            Get
                Return Reports.HeaderCaption.Name
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

        Public Overrides ReadOnly Property HaveSummary() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Reached through ValidSummaryTypeList only while that list is empty, so Count is added a
        ''' single time and no numeric summary is offered.
        ''' </summary>
        Public Overrides Sub SetValidSummaryTypeList()
            _ValidSummaryTypeList.Add(StiGroupSummaryType.Count)
        End Sub

    End Class

End Namespace
