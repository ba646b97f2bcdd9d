' Declares fourteen exception types that derive from ExceptionsBase and add only an override of
' its read-only ErrorNo property. Each override returns its own fixed code string. A caller can
' therefore tell failures apart either by catching the specific type or by reading ErrorNo through
' an ExceptionsBase reference. No type here adds constructors, fields or state.
Imports Raldano.Core
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Entities.Extensions

    ''' <summary>
    ''' I00102
    ''' </summary>
    Public Class WFRequestHasNoSignatures
        Inherits ExceptionsBase

        ''' <summary>
        ''' Overrides requires ExceptionsBase to declare ErrorNo as overridable, so reading it
        ''' through a base-class reference still yields this type's code.
        ''' </summary>
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                ' The code is a string, so its letter prefix and leading zeros are part of the
                ' value; compare it as text, not as a number.
                Return "I00102"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00310
    ''' </summary>
    Public Class WFRequestHasNoCandidates
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo As String
            Get
                ' The fourteen codes in this file are all distinct but not in numeric order, so a
                ' new type's code must be checked against every literal here, not only its
                ' neighbours.
                Return "I00310"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00070
    ''' </summary>
    Public Class WFRequestHasGaps
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo As String
            Get
                ' I00070 through I00073 belong to four of the types here, while I00110 sits
                ' between them in the file.
                Return "I00070"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00071
    ''' </summary>
    Public Class WFRequestExceedTermination
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00071"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00110
    ''' </summary>
    Public Class WFForwardExceedTermination
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00110"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00072
    ''' </summary>
    Public Class WFRequestExceedAllowedPast
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00072"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00073
    ''' </summary>
    Public Class WFRequestWithoutRule
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00073"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00088
    ''' </summary>
    Public Class WFRequestInvalidEmployeeException
        Inherits ExceptionsBase

        ''' <summary>
        ''' From here on the property is written ErrorNo() with empty parentheses, which Visual
        ''' Basic treats the same as the bare form, so these still override the same base member.
        ''' </summary>
        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00088"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00089
    ''' </summary>
    Public Class WFRequestInvalidDescriptionException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00089"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00090
    ''' </summary>
    Public Class WFWarningRequestInvalidWarningDateException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                ' I00088 through I00092 form a contiguous block across five adjacent types.
                Return "I00090"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00091
    ''' </summary>
    Public Class WFWarningRequestInvalidWarningTypeException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00091"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00092
    ''' </summary>
    Public Class WFWarningRequestInvalidWarningReasonException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00092"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00193
    ''' </summary>
    Public Class WFTerminationRequestInvalidTerminationDateException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                Return "I00193"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' I00256
    ''' </summary>
    Public Class WFRequestDateLessThanEmployeeStartDateException
        Inherits ExceptionsBase

        Public Overrides ReadOnly Property ErrorNo() As String
            Get
                ' This type adds no fields, so any detail beyond the code has to come from
                ' ExceptionsBase.
                Return "I00256"
            End Get
        End Property

    End Class

End Namespace
