' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeAttendanceRecordRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Report column for the attendance record field. It is left-aligned, takes its caption from
''' HeaderCaption.AttendanceRecord, and overrides no format or summary settings.
''' </summary>
Public Class EmployeeAttendanceRecordRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.AttendanceRecord
        End Get
    End Property

    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' The size is built on the first read and then kept in the inherited _CellSize, so
            ' every later read returns that same object. Its default size comes from the report
            ' font, and the width is then set to 3.5.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 3.5
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.AttendanceRecord
        End Get
    End Property


    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Get
    End Property
End Class
End Namespace
