Imports Raldano.Core

Namespace Bayan.Entities.Extensions
    ''' <summary>
    ''' Thrown when a custom report index or ID has no report; follows Daltedex's exception of the
    ''' same name.
    ''' </summary>
    Public Class CustomReportIndexDoseNotExistException
        Inherits Raldano.Core.ExceptionsBase
        Public Property ReportIndex As String
        Public Sub New(pmReportIndex As String)
            ReportIndex = pmReportIndex
            ' The report index is handled as text, so it appears in the keyword exactly as the
            ' caller formatted it.
            Me.ExceptionKeyWords.Add(New ExceptionKeyWord(ReportIndex, True))
        End Sub
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00326"
            End Get
        End Property
    End Class
End Namespace
