' Pairs one employee, by EmployeeNumber and the Employee reference, with the site allowance rule
' named by ClusterCode, PropertyCode and RuleNumber.
Imports System

Namespace Bayan.Entities


Public Class PropertyAllowanceExclusion
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RuleNumber As Integer
    Public Property EmployeeNumber As String
    Public Overridable Property Employee As Employee
    Public Overridable Property PropertyAllowance As PropertyAllowance

End Class


End Namespace
