' Supplies the employee number column: left-aligned, 1.6 wide, bound to EmployeeNumber, and able
' to answer sort requests. Its GetSortOrder matches the name column's, so either cell yields the
' same expression for a given option.
Imports Pr = Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Reports
Imports Stimulsoft.Report

Namespace Bayan.Business.Reports

    Public Class EmployeeNumberRunTimeDataCell
        Inherits RunTimeDataCell

        Public Overrides ReadOnly Property GetCellSize() As Reports.CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.EmployeeReportA4Portrait)
                    ' Set only when the cached size is first built from the A4 portrait default.
                    _CellSize.Width = 1.6
                End If
                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption() As Reports.HeaderCaption
            Get
                ' Used by the base FieldName as the lexicon key for the header.
                Return Reports.HeaderCaption.Number
            End Get
        End Property

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.EmployeeNumber
            End Get
        End Property

        ''' <summary>
        ''' Example: ReportSortingOption.EmployeeName gives "EmployeeName" from the FieldType enum
        ''' name; options other than the two handled return Nothing, as the base default does.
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

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

End Namespace
