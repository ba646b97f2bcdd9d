Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.TK

    ' The row types that TK.cn's query steps pass from one step to the next: each step keeps the
    ' previous row (It) and adds the value it works out.

    Friend Class bi(Of TEmployee, TDailySheet)
        Public Sub New(employee As TEmployee, TKDailyRecord As TDailySheet)
            Me.employee = employee
            Me.TKDailyRecord = TKDailyRecord
        End Sub
        Public ReadOnly Property employee As TEmployee
        Public ReadOnly Property TKDailyRecord As TDailySheet
    End Class

    Friend Class ct(Of TRow, TShiftCode)
        Public Sub New(It As TRow, ShiftCode As TShiftCode)
            Me.It = It
            Me.ShiftCode = ShiftCode
        End Sub
        Public ReadOnly Property It As TRow
        Public ReadOnly Property ShiftCode As TShiftCode
    End Class

    Friend Class bk(Of TRow, TShift)
        Public Sub New(It As TRow, Shift As TShift)
            Me.It = It
            Me.Shift = Shift
        End Sub
        Public ReadOnly Property It As TRow
        Public ReadOnly Property Shift As TShift
    End Class

    Friend Class cu(Of TRow, TShiftEnd)
        Public Sub New(It As TRow, ShiftEnd As TShiftEnd)
            Me.It = It
            Me.ShiftEnd = ShiftEnd
        End Sub
        Public ReadOnly Property It As TRow
        Public ReadOnly Property ShiftEnd As TShiftEnd
    End Class

    Friend Class bs(Of TRow, TDetails)
        Public Sub New(It As TRow, Details As TDetails)
            Me.It = It
            Me.Details = Details
        End Sub
        Public ReadOnly Property It As TRow
        Public ReadOnly Property Details As TDetails
    End Class

    Friend Class cm(Of TEmployee, TDailySheet, TShift, TRecord)
        Public Property Employee As TEmployee
        Public Property TKDAilyRecord As TDailySheet
        Public Property Shift As TShift
        Public Property TKRecord As TRecord
    End Class

    Friend Class cw(Of TEmployee, TDailySheet, TShiftCode, TShift, TShiftEnd, TArrival, TDeparture)
        Public Property employee As TEmployee
        Public Property TKDailyRecord As TDailySheet
        Public Property ShiftCode As TShiftCode
        Public Property Shift As TShift
        Public Property ShiftEnd As TShiftEnd
        Public Property LastArrival As TArrival
        Public Property LastDepature As TDeparture
    End Class

    Partial Public Class TK
        Partial Friend Class cx
            Friend Class cy
                Public yv As Employee
            End Class

            Friend Class cz
                Public yw As ct(Of bi(Of Employee, TKDailySheet), String)
            End Class

            Friend Class dc
                Public yz As cw(Of Employee, TKDailySheet, String, TKShift, DateTime, TKRecord, TKRecord)
            End Class
        End Class
    End Class

End Namespace
