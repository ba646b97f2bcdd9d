' Holds one deduction mapping rule for a cluster and property. It carries a rule ID and number,
' the deduction it applies to (by code or by collection ID), and employee filters for unit,
' employee type, grade, occupation and employee number, each with a parallel collection ID. It
' also holds three account postings, each an account number plus a T-values string. Below the
' scalar columns, Overridable reference properties pair with them, such as DeductionCode with
' Deduction and CRAccountNumber with CRAccount.
Namespace Bayan.Entities
Public Class BODeductionMapping
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RuleID As Integer
    Public Property RuleNumber As Integer
    Public Property DeductionCode As String
    ''' <summary>
    ''' Nullable, so a rule can leave the deduction collection unset; the String codes can likewise
    ''' be Nothing.
    ''' </summary>
    Public Property DeductionCollectionID As Nullable(Of Integer)
    Public Property UnitID As Nullable(Of Integer)
    Public Property UnitCollectionID As Nullable(Of Integer)
    Public Property EmployeeTypeCode As String
    Public Property EmployeeTypeCollectionID As Nullable(Of Integer)
    Public Property GradeCode As String
    Public Property GradeCollectionID As Nullable(Of Integer)
    Public Property OccupationCode As String
    Public Property OccupationCollectionID As Nullable(Of Integer)
    Public Property EmployeeNumber As String
    ''' <summary>
    ''' The credit side pairs an account number with its T-values string; the employer debit and
    ''' employer credit pairs below follow the same shape.
    ''' </summary>
    Public Property CRAccountNumber As String
    Public Property CRTValues As String
    Public Property EmployerDBAccountNumber As String
    Public Property EmployerDBTValues As String
    Public Property EmployerCRAccountNumber As String
    Public Property EmployerCRTValues As String
    Public Property EmployeeCollectionID As Nullable(Of Integer)

    ''' <summary>
    ''' Reference objects for the scalar columns above; being Overridable, a derived type may
    ''' override their getters and setters.
    ''' </summary>
    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property CRAccount As BOAccount
    Public Overridable Property EmployerCRAccount As BOAccount
    Public Overridable Property EmployerDBAccount As BOAccount
    Public Overridable Property Deduction As Deduction
    Public Overridable Property Employee As Employee
    Public Overridable Property EmployeeType As EmployeeType
    Public Overridable Property Grade As Grade
    Public Overridable Property Occupation As Occupation
    Public Overridable Property [Property] As [Property]
    ''' <summary>
    ''' Six SystemCollection references, one for each of the six collection ID columns above.
    ''' </summary>
    Public Overridable Property DeductionCollection As SystemCollection
    Public Overridable Property EmployeeTypeCollection As SystemCollection
    Public Overridable Property GradeCollection As SystemCollection
    Public Overridable Property OccupationCollection As SystemCollection
    Public Overridable Property UnitCollection As SystemCollection
    Public Overridable Property EmployeeCollection As SystemCollection
End Class
End Namespace
