' Collects fixed field-name strings as constants so callers can share one spelling of each name.
Namespace Daltedex.Business.TK
    Structure TKInterfaceDetailsFieldValue
        Public Const [Device] As String = "Device"
        Public Const [TKNumber] As String = "TKNumber"
        Public Const [EmployeeNumber] As String = "EmployeeNumber"
        Public Const [DeviceIn] As String = "DeviceIn"
        Public Const [DeviceOut] As String = "DeviceOut"
        Public Const [RecordType] As String = "RecordType"
        Public Const [DateIn] As String = "DateIn"
        Public Const [DateOut] As String = "DateOut"
        ''' <summary>
        ''' Unlike the others, the member name differs from its value: Date_ holds "Date".
        ''' </summary>
        Public Const [Date_] As String = "Date"
    End Structure
End Namespace
