' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Custom/ProcessingMethod/Level2UnitGroupTab.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Custom.ProcessingMethod.Base
Namespace Bayan.Business.Reports.Custom.ProcessingMethod
    ''' <summary>
    ''' Grouping tab for the second unit level. It has the same shape as the Level1 and Level3 tabs,
    ''' with only the enum members changed to their Level2 forms.
    ''' </summary>
    Public Class Level2UnitGroupTab
        Inherits Base.GroupTab

        ''' <summary>
        ''' The constructor arguments pass through to Base.GroupTab unchanged, so this class adds
        ''' nothing to construction.
        ''' </summary>
        Public Sub New(_TabTitle As String, _TotalTabTitle As String, _ShowTotal As Boolean)
            MyBase.New(_TabTitle, _TotalTabTitle, _ShowTotal)
        End Sub

        ''' <summary>
        ''' Returns True, so a distinct alternate-name field is provided further down rather than
        ''' the plain name being repeated.
        ''' </summary>
        Public Overrides ReadOnly Property UseAlternateNames As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property GetHorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

        Public Overrides ReadOnly Property FieldType As CrossTabConstants.FieldType
            Get
                Return CrossTabConstants.FieldType.Level2Unit
            End Get
        End Property
        ''' <summary>
        ''' Level2UnitCode serves as the value while Level2UnitName serves as the name, so these two
        ''' fields differ.
        ''' </summary>
        Public Overrides ReadOnly Property FieldValue As CrossTabConstants.FieldName
            Get
                Return CrossTabConstants.FieldName.Level2UnitCode
            End Get
        End Property
        Public Overrides ReadOnly Property FieldName As CrossTabConstants.FieldName
            Get
                Return CrossTabConstants.FieldName.Level2UnitName
            End Get
        End Property
        ''' <summary>
        ''' Returns Level2UnitNameAlternate. Copying this class for another level means changing all
        ''' four enum members together.
        ''' </summary>
        Public Overrides ReadOnly Property FieldNameAlternate As CrossTabConstants.FieldName
            Get
                Return CrossTabConstants.FieldName.Level2UnitNameAlternate
            End Get
        End Property


    End Class
End Namespace
