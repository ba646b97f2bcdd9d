' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/LoanRequest.vb (the sibling line's report base), in the Bayan types.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data.Entity
Imports Raldano.Bayan.Workflow

Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow
''' <summary>
''' Loan request row identified by ClusterCode, PropertyCode and RequestID, with the employee, loan
''' type and amounts; LoanAmount, MonthlyPayment and RecoveryPeriod are stored separately and the
''' class derives none from the others.
''' </summary>
Public Class LoanRequest
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property RequestID() As Integer

    Public Property EmployeeNumber() As String

    ''' <summary>
    ''' InstallmentStartDate and ToDate are nullable, so either can be Nothing when not filled in.
    ''' </summary>
    Public Property InstallmentStartDate() As Date?
    Public Property Description() As String


    Public Property LoanTypeID() As Integer
    Public Property LoanTypeName() As String
    Public Property LoanTypeNameAlternate() As String


    Public Property LoanAmount() As Decimal
    Public Property MonthlyPayment() As Decimal
    Public Property RecoveryPeriod() As Integer
    Public Property ToDate() As Date?
End Class
End Namespace
