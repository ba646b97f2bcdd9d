' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/General/RequestSignatures.vb (the sibling line's report base), in the Bayan types.
Imports System
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data.Entity
Imports Raldano.Bayan.Workflow

Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow.General
''' <summary>
''' Signature row of a workflow request identified by ClusterCode, PropertyCode and RequestID, with
''' number and order both per signature and per batch; the empty parentheses after each property
''' name declare no parameters and change nothing.
''' </summary>
Public Class RequestSignatures
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String

    Public Property RequestID() As Integer
    Public Property SignatureNumber() As Integer
    Public Property SignatureOrder() As Integer
    Public Property BatchNumber() As Integer
    Public Property BatchOrder() As Integer

    Public Property SignedByPropertyCode() As String
    Public Property SignedByNumber() As String
    ''' <summary>
    ''' SignedOn is nullable, so a row can exist without a signing time.
    ''' </summary>
    Public Property SignedOn() As Date?
    Public Property LastComment() As String
End Class
End Namespace
