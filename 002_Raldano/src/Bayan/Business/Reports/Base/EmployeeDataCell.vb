' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Base for cells that turn a requested report sort option into the name of the field to sort
    ''' on.
    ''' </summary>
    Public MustInherit Class BaseDataCell

        ''' <summary>
        ''' Overrides return a field name taken from ReportProcessingMethod.FieldType, or Nothing
        ''' when the option does not apply to that cell.
        ''' </summary>
        Public MustOverride Function GetSortOrder(SortOrder As ReportSortingOption) As String

    End Class

    Public Class EmployeeDataCell
        Inherits BaseDataCell

        Public Overrides Function GetSortOrder(SortOrder As ReportSortingOption) As String
            ' Only two options are recognised. For example, ReportSortingOption.EmployeeName gives
            ' FieldType.EmployeeName.ToString, which is "EmployeeName", while any other option,
            ' such as TerminationDate, falls to Case Else and gives Nothing.
            Select Case SortOrder
                Case ReportSortingOption.EmployeeNumber
                    Return ReportProcessingMethod.FieldType.EmployeeNumber.ToString

                Case ReportSortingOption.EmployeeName
                    Return ReportProcessingMethod.FieldType.EmployeeName.ToString

                Case Else
                    Return Nothing
            End Select
        End Function
    End Class

    Public Class TKDateDataCell
        Inherits BaseDataCell

        Public Overrides Function GetSortOrder(SortOrder As ReportSortingOption) As String
            ' SortOrder is not read, so this cell always answers TKDate whatever option is chosen.
            Return ReportProcessingMethod.FieldType.TKDate.ToString
        End Function
    End Class

    Public Class StartDateDataCell
        Inherits BaseDataCell

        Public Overrides Function GetSortOrder(SortOrder As ReportSortingOption) As String
            ' Like TKDateDataCell, it always answers StartDate and ignores the option.
            Return ReportProcessingMethod.FieldType.StartDate.ToString
        End Function
    End Class

    Public Class TerminationDateDataCell
        Inherits BaseDataCell

        Public Overrides Function GetSortOrder(SortOrder As ReportSortingOption) As String
            ' Answers only for the TerminationDate option, and every other option returns Nothing.
            Select Case SortOrder
                Case ReportSortingOption.TerminationDate
                    Return ReportProcessingMethod.FieldType.TerminationDate.ToString
                Case Else
                    Return Nothing
            End Select
        End Function
    End Class

    Public Class BirthDateDataCell
        Inherits BaseDataCell

        Public Overrides Function GetSortOrder(SortOrder As ReportSortingOption) As String
            ' Answers only for the BirthDate option, and every other option returns Nothing.
            Select Case SortOrder
                Case ReportSortingOption.BirthDate
                    Return ReportProcessingMethod.FieldType.BirthDate.ToString
                Case Else
                    Return Nothing
            End Select
        End Function
    End Class

    Public Class DateInDataCell
        Inherits BaseDataCell

        Public Overrides Function GetSortOrder(SortOrder As ReportSortingOption) As String
            ' Always answers DateIn, whatever the option.
            Return ReportProcessingMethod.FieldType.DateIn.ToString
        End Function
    End Class

    Public Class TimeInDataCell
        Inherits BaseDataCell

        Public Overrides Function GetSortOrder(SortOrder As ReportSortingOption) As String
            ' Always answers TimeIn, whatever the option.
            Return ReportProcessingMethod.FieldType.TimeIn.ToString
        End Function
    End Class

End Namespace
