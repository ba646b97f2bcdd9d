' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Custom/ProcessingMethod/EmployeeNumberGroupDetailTab.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Custom.ProcessingMethod.Base
Namespace Bayan.Business.Reports.Custom.ProcessingMethod
    ''' <summary>
    ''' Employee grouping tab built on Base.GroupDetailTab rather than Base.GroupTab. Its
    ''' constructor therefore takes separate summary and detail titles and has no show-total flag.
    ''' </summary>
    Public Class EmployeeNumberGroupDetailTab

        Inherits Base.GroupDetailTab

        ''' <summary>
        ''' All three titles go straight to the base constructor in the order received. Swapping
        ''' summary and detail here would swap them in the base.
        ''' </summary>
        Public Sub New(_TabSummaryTitle As String, _TabDetailTitle As String, _TotalTabTitle As String)
            MyBase.New(_TabSummaryTitle, _TabDetailTitle, _TotalTabTitle)
        End Sub

        ''' <summary>
        ''' Returns False, unlike the currency and unit tabs, which all return True.
        ''' </summary>
        Public Overrides ReadOnly Property UseAlternateNames As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property GetHorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property


        Public Overrides ReadOnly Property FieldType As CrossTabConstants.FieldType
            Get
                Return CrossTabConstants.FieldType.Employee
            End Get
        End Property
        ''' <summary>
        ''' FieldValue, FieldName and FieldNameAlternate all return EmployeeNumber, so the same
        ''' field results whichever of the three the base reads.
        ''' </summary>
        Public Overrides ReadOnly Property FieldValue As CrossTabConstants.FieldName
            Get
                Return CrossTabConstants.FieldName.EmployeeNumber
            End Get
        End Property
        Public Overrides ReadOnly Property FieldName As CrossTabConstants.FieldName
            Get
                Return CrossTabConstants.FieldName.EmployeeNumber
            End Get
        End Property
        Public Overrides ReadOnly Property FieldNameAlternate As CrossTabConstants.FieldName
            Get
                Return CrossTabConstants.FieldName.EmployeeNumber
            End Get
        End Property
    End Class
End Namespace
