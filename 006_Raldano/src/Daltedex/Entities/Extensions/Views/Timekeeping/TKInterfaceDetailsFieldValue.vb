' Holds fixed field-name strings as constants, so callers can name these interface detail fields
' without typing literals.
Namespace Daltedex.Entities.Extensions.Views.Timekeeping
    Public Structure TKInterfaceDetailsFieldValue

#Region "Fields"

        Public Const Device As String = "Device"
        Public Const TKNumber As String = "TKNumber"
        Public Const EmployeeNumber As String = "EmployeeNumber"
        Public Const DeviceIn As String = "DeviceIn"
        Public Const DeviceOut As String = "DeviceOut"
        Public Const [RecordType] As String = "RecordType"

        Public Const DateIn As String = "DateIn"
        Public Const DateOut As String = "DateOut"
        ''' <summary>
        ''' Named Date_ because Date is a Visual Basic keyword, but its value is still the plain
        ''' field name "Date".
        ''' </summary>
        Public Const Date_ As String = "Date"

#End Region

    End Structure
End Namespace
