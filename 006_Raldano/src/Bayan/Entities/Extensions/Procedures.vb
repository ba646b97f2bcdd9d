Imports System.Reflection

Namespace Bayan.Entities.Extensions
Public Class Procedures

    ''' <summary>
    ''' Copy all properties from one object to another.
    ''' </summary>
    ''' <param name="SourceObject"></param>
    ''' <param name="DestinationObject"></param>
    ''' <remarks>
    ''' Only valid if public properties in destination object is equlant to source object.
    ''' </remarks>
    Public Shared Sub CopyProperties(SourceObject As Object, DestinationObject As Object)
        Dim SrcObjectProperties() As PropertyInfo
        Dim DestPropertyInfo As PropertyInfo
        Dim Dest As Type

        Dest = DestinationObject.GetType

        SrcObjectProperties = SourceObject.GetType.GetProperties

        For Each Prp In SrcObjectProperties
            If Prp.CanRead AndAlso Prp.GetIndexParameters.Length <= 0 Then Else Continue For

            DestPropertyInfo = Dest.GetProperty(Prp.Name)

            If DestPropertyInfo IsNot Nothing AndAlso DestPropertyInfo.CanWrite Then
                DestPropertyInfo.SetValue(DestinationObject, Prp.GetValue(SourceObject, Nothing), Nothing)
            End If
        Next


    End Sub


End Class
End Namespace
