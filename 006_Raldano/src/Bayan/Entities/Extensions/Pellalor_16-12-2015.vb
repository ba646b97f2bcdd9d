' Defines administrative-unit validation exceptions on Raldano.Core.ExceptionsBase, each
' identified only by the constant its ErrorNo returns. AdminUnitCantBeDeactivatedException is the
' one that takes input: its constructor records an entity name and adds it to ExceptionKeyWords.
' Its ErrorNo stays the same regardless of that name.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions

    ''' <summary>
    ''' Like each parameterless class here, only its ErrorNo value distinguishes it from its
    ''' siblings.
    ''' </summary>
    Public Class MaximumAdminUnitLevelExceededException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00024"
            End Get
        End Property
    End Class

    Public Class ParentUnitCanNotBeChangedException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00040"
            End Get
        End Property
    End Class


    Public Class ParentAdminUnitHasLastLevelTransactions
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00002"
            End Get
        End Property
    End Class

    Public Class AdminUnitWithActiveUnitOccupationsCantBeDeactivatedException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00194"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Declares only a constructor that takes an entity name, so it cannot be created without one.
    ''' </summary>
    Public Class AdminUnitCantBeDeactivatedException
        Inherits Raldano.Core.ExceptionsBase


        ''' <summary>
        ''' ErrorNo does not read this property; the name reaches the base class only through the
        ''' keyword added in the constructor.
        ''' </summary>
        Public Property EntityName As String

        Public Sub New(ByVal EntityName As String)
            Me.EntityName = EntityName
            ' Passes True as the keyword's second argument, unlike the allowance exception in this
            ' namespace, which passes False.
            Me.ExceptionKeyWords.Add(New ExceptionKeyWord(EntityName, True))
        End Sub

        ''' <summary>
        ''' Always I00207; unlike the allowance exception, the entity name is not appended to the
        ''' code.
        ''' </summary>
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00207"
            End Get
        End Property
    End Class

    Public Class AdminUnitWithActiveChildAdminUnitCantBeDeactivatedException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00255"
            End Get
        End Property
    End Class

    Public Class AdminUnitWithInActiveParentAdminUnitCantBeActive
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00252"
            End Get
        End Property
    End Class

    Public Class TheNewParentAdminUnitIsAlreadyChildForThisAdminUnitException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00308"
            End Get
        End Property
    End Class
    Public Class AdminUnitLevelsLessThanMinimumAdminUnitLevelException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00249"
            End Get
        End Property
    End Class
    Public Class AdminUnitsDefiendOnThisLevelException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00250"
            End Get
        End Property
    End Class
End Namespace
