Namespace Bayan.Entities.Extensions.AnonymousTypes

    ''' <summary>
    ''' Carries the same first nine properties as EmployeesView, so keep the names in step.
    ''' </summary>
    Public Class EmployeeShortView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeShortName As String
        Public Property EmployeeStandardName As String
        Public Property EmployeeFullName As String
        Public Property EmployeeShortNameAlternate As String
        Public Property EmployeeStandardNameAlternate As String
        Public Property EmployeeFullNameAlternate As String
        ''' <summary>
        ''' A single name string. EmployeesView has no EmployeeName and splits names into
        ''' EmployeeName1 to EmployeeName4 with alternates, so any mapping between the two classes
        ''' must handle this field on its own.
        ''' </summary>
        Public Property EmployeeName As String
        Public Property UnitCode As String
        Public Property OccupationCode As String
        Public Property State As String
        ''' <summary>
        ''' The image bytes and their MIME type are separate properties, and nothing here keeps them
        ''' consistent with each other.
        ''' </summary>
        Public Property EmployeeImage As Byte()
        Public Property EmployeeImageMimeType As String
    End Class

End Namespace
