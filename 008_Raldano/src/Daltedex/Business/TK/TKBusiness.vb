' Declares two enumerations inside one part of a partial business class, one private to the class
' and one public to its callers.
Imports System.Data.SqlClient
Imports System.Linq.Expressions

Imports System.Transactions

Imports Raldano.Base.Enumerations
Imports Raldano.Base.Extensions
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.TK
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.TK

    Partial Public Class TK
        Inherits Raldano.Daltedex.Base.BusinessManagerBase
        Implements Raldano.Daltedex.Interfaces.TK.ITK


#Region "Enums"

        ''' <summary>
        ''' Members take default numbering, so None is 0, SwipeIn 1 and SwipeOUT 2.
        ''' </summary>
        Private Enum SwipeDirection
            None
            SwipeIn
            SwipeOUT
        End Enum

        ''' <summary>
        ''' Numbering starts at 1, so Attendance is 2 and Break 3, and zero matches no member.
        ''' </summary>
        Public Enum AttendanceMode
            NotInShift = 1
            Attendance
            Break
        End Enum

#End Region

    End Class
End Namespace
