' Records one termination of an employee: the movement date, reason, notes, flags and payroll
' month. Employee.LastCareerTermination skips rows whose Reverted is True and takes the latest
' MovementDate among the rest. Setting Reverted therefore removes a row from that choice, and from
' Employee.SeparationReason, without deleting it.
Namespace Daltedex.Entities

Public Class CareerTermination

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property EmployeeNumber As String

    Public Property MovementDate As Date

    Public Property TerminationReasonCode As String

    Public Property TerminationNotes As String

    Public Property EligibleForRehiring As Boolean = False

    ''' <summary>
    ''' Voluntary is the only flag here that starts True; EligibleForRehiring, the two relocation
    ''' flags, Reverted and Posted start False.
    ''' </summary>
    Public Property Voluntary As Boolean = True

    Public Property InternalRelocation As Boolean = False

    Public Property ExternalRelocation As Boolean = False

    Public Property Reverted As Boolean = False

    Public Property PrevStartDate As Date?

    Public Property InformDate As Date?

    Public Property PayMonth As String

    Public Property Posted As Boolean = False

    Public Property WFRequestID As Long?

    Public Property TerminationCalculationDate As Date?

    Public Overridable Property Employee As Employee

    Public Overridable Property TerminationReason As TerminationReason

    Public Overridable Property WFRequest As WFRequest

    Public Overridable Property PayrollMonth As PayrollMonth

    ' Read by 002_Raldano/src/Daltedex/Business/Reports/NewEmployeesReport.vb under this name: the terminated employee (Employee).
    Public ReadOnly Property EmployeeSerialization As Employee
        Get
            ' Returns the same Employee object that the Employee member holds, so changes made
            ' through either name reach one instance.
            Return Employee
        End Get
    End Property

End Class

End Namespace
