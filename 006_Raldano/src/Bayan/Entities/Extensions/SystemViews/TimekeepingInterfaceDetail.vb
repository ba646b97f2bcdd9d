' Describes one field of a timekeeping record layout by its position, value and size.
' GetAllByInterfaceCode returns the same one-field layout for any code: position 1, value
' "TKNumber", size 6, tagged with the given InterfaceCode.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.SystemViews
    Public Class TimekeepingInterfaceDetail
        Public Property InterfaceCode As String
        Public Property FieldPosition As Integer
        Public Property FieldValue As String
        Public Property FieldSize As Integer

        Public Shared Function GetAllByInterfaceCode(InterfaceCode As String) As List(Of TimekeepingInterfaceDetail)
            Dim lst As New List(Of TimekeepingInterfaceDetail)

            Dim ifd As New TimekeepingInterfaceDetail
            ifd.InterfaceCode = InterfaceCode
            ifd.FieldPosition = 1
            ifd.FieldValue = "TKNumber"
            ifd.FieldSize = 6
            lst.Add(ifd)

            Return lst
        End Function

    End Class
End Namespace
