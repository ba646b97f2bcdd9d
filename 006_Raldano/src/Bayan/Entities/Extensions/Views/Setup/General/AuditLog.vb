' Holds one audit log entry as auto-implemented properties with no logic: the table and field
' touched, the old and new values, the action type, the login name, the computer and two sets of
' employee names.
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.Views.Setup.General
Public Class AuditLog
    Public Property LogID As Integer
    Public Property LoginName As String
    ''' <summary>
    ''' Date is a value type, so an entry built without setting this reads as Date.MinValue rather
    ''' than Nothing.
    ''' </summary>
    Public Property LogTime As Date
    Public Property TableName As String
    Public Property TableDescription As String
    Public Property TableDescriptionAlternate As String
    Public Property FieldOrder As Integer
    Public Property FieldName As String
    Public Property FieldDescription As String
    Public Property FieldDescriptionAlternate As String
    Public Property FieldOldValue As String
    Public Property FieldNewValue As String
    Public Property ActionTypeCode As String
    Public Property ActionTypeName As String
    Public Property ActionTypeNameAlternate As String
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    ''' <summary>
    ''' First of two parallel name sets, Employee and LoginEmployee, each holding a number plus
    ''' short, standard and full names, every name with an Alternate variant.
    ''' </summary>
    Public Property EmployeeNumber As String
    Public Property EmployeeShortName As String
    Public Property EmployeeStandardName As String
    Public Property EmployeeFullName As String
    Public Property EmployeeShortNameAlternate As String
    Public Property EmployeeStandardNameAlternate As String
    Public Property EmployeeFullNameAlternate As String
    Public Property ComputerName As String
    Public Property LoginEmployeeNumber As String
    Public Property LoginEmployeeShortName As String
    Public Property LoginEmployeeStandardName As String
    Public Property LoginEmployeeFullName As String
    Public Property LoginEmployeeShortNameAlternate As String
    Public Property LoginEmployeeStandardNameAlternate As String
    Public Property LoginEmployeeFullNameAlternate As String
    ''' <summary>
    ''' All three flags default to False when not set.
    ''' </summary>
    Public Property IsEmployeeTable As Boolean
    Public Property TableAffectsPayrollCalculation As Boolean
    Public Property FieldAffectsPayrollCalculation As Boolean
End Class
End Namespace
