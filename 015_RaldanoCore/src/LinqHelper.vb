Imports System.Reflection
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions

Public NotInheritable Class LinqHelper
    ''' <summary>
    ''' Function to get the object table attributes.
    ''' </summary>
    ''' <param name="obj">Model object</param>
    ''' <returns>Table Attribute</returns>
    ''' <remarks></remarks>
    Public Shared Function GetTableAttributes(ByVal obj As Object) As TableAttribute()
        Return DirectCast(obj.GetType().GetCustomAttributes(GetType(TableAttribute), False), TableAttribute())
    End Function
    ''' <summary>
    ''' Get an object name attribute.
    ''' </summary>
    ''' <param name="obj">Model object</param>
    ''' <returns>String</returns>
    ''' <remarks>Get an object name attribute.</remarks>
    Public Shared Function GetTableNameAttribute(ByVal obj As Object) As String
        ' Reads attributes and returns first name
        Dim attributes As TableAttribute() = GetTableAttributes(obj)

        If attributes.Length > 0 Then
            Return attributes(0).Name
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' Function to get the object column attributes.
    ''' </summary>
    ''' <param name="obj">Model object</param>
    ''' <returns>Column Attribute</returns>
    ''' <remarks></remarks>
    Public Shared Function GetColumnAttributes(ByVal obj As Object) As ColumnAttribute()
        Return obj.GetType().GetProperties().SelectMany(Function(p) p.GetCustomAttributes(GetType(ColumnAttribute), False).Cast(Of ColumnAttribute)()).ToArray()
    End Function

    ''' <summary>
    ''' Get an object column attribute
    ''' </summary>
    ''' <param name="obj">Model object</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared Function GetColumnNameAttribute(ByVal obj As Object) As String
        ' Reads attributes and returns first name
        Dim attributes As ColumnAttribute() = GetColumnAttributes(obj)

        If attributes.Length > 0 Then
            Return attributes(0).Name
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' Get a model property name
    ''' </summary>
    ''' <typeparam name="TModel"></typeparam>
    ''' <typeparam name="TProperty"></typeparam>
    ''' <param name="property"></param>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shared Function GetPropertyName(Of TModel, TProperty)(ByVal [property] As System.Linq.Expressions.Expression(Of Func(Of TModel, TProperty))) As String
        Dim body As System.Linq.Expressions.MemberExpression
        body = [property].Body
        Return body.Member.Name
    End Function
End Class


Public Class EditableRow(Of T)
#Region "Fields"

    Public Property ID As Integer
    Public Property Code As String
    ''' <summary>
    ''' Values: A/D/E/N
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UpdateFlag As Char
    Public Property Row As T

#End Region

#Region "Constructor/Overridden Methods"

#End Region


End Class
Public Class LexiconItem

#Region "Properties"

    ''' <summary>
    ''' Language Code for the given label (Two Letter Language Codes from ISO 639-2)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LanguageCode As String

    ''' <summary>
    ''' Text of the given label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LexiconText As String

#End Region

#Region "Constructors"

#End Region

End Class

''' <summary>
''' This class can be used as the <see cref="InnerException"/> of an
''' <see cref="Exception"/> to translate error message 
''' </summary>
Public Class LocalizedException
    Inherits Exception
    Sub New(ByVal Message As String, ByVal InnerException As Exception)
        MyBase.New(Message, InnerException)

    End Sub
End Class
