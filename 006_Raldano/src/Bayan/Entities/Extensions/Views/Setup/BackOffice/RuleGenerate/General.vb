' Flat record of rule criteria across five dimensions (admin unit, occupation, grade, employee
' type and employee), each held as a single key and as a collection ID, with a String property
' beside every key.
Imports System.Xml.Serialization
Imports Raldano.Core
Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice.RuleGenerate
    Public Class General
        ''' <summary>
        ''' Unit is keyed by a nullable Integer, while the other four single keys are String codes.
        ''' </summary>
        Public Property UnitID() As System.Nullable(Of Integer)
        Public Property AdminUnit() As String
        ''' <summary>
        ''' Every collection ID is a nullable Integer, so Nothing leaves that collection unset.
        ''' </summary>
        Public Property UnitCollectionID() As System.Nullable(Of Integer)
        Public Property AdminUnitCollection() As String
        Public Property OccupationCode() As String
        Public Property Occupation() As String
        Public Property OccupationCollectionID() As System.Nullable(Of Integer)
        Public Property OccupationCollection() As String
        Public Property GradeCode() As String
        Public Property Grade() As String
        Public Property GradeCollectionID() As System.Nullable(Of Integer)
        Public Property GradeCollection() As String
        Public Property EmployeeTypeCode() As String
        Public Property EmployeeType() As String
        Public Property EmployeeTypeCollectionID() As System.Nullable(Of Integer)
        Public Property EmployeeTypeCollection() As String
        Public Property EmployeeNumber() As String
        Public Property Employee() As String
        ''' <summary>
        ''' This one is spelled Id, not ID, and name-based reflection sees that exact casing.
        ''' </summary>
        Public Property EmployeeCollectionId() As System.Nullable(Of Integer)
        Public Property EmployeeCollection() As String
    End Class
End Namespace
