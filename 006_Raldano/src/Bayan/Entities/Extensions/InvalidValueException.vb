' Error for a field's value whose code depends on whether an employee number is present. Its three
' constructors record nothing, the field, or the field and the employee as keywords.
Imports Raldano.Core
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions
Public Class InvalidValueException
    Inherits Raldano.Core.ExceptionsBase

    ''' <summary>
    ''' No field named: the graph throws it for an edge whose end is not among its vertices.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(FieldName As String)
        Me.FieldName = FieldName
        ExceptionKeyWords.Add(New ExceptionKeyWord(FieldName, True))
    End Sub

    Public Sub New(FieldName As String, EmployeeNumber As String)
        Me.FieldName = FieldName
        Me.EmployeeNumber = EmployeeNumber
        ExceptionKeyWords.Add(New ExceptionKeyWord(FieldName, True))
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub

    Public Property FieldName As String
    Public Property EmployeeNumber As String
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            ' The code is chosen at read time. New("Salary") leaves EmployeeNumber Nothing and
            ' gives I00029, and New("Salary", "E1") gives I00254. New("Salary", " ") gives I00029,
            ' although a blank keyword was still added.
            If (String.IsNullOrWhiteSpace(EmployeeNumber)) Then
                Return "I00029"
            End If
            Return "I00254"
        End Get
    End Property
End Class
End Namespace
