Namespace Bayan.Entities.Extensions.WFRequests
    ''' <summary>
    ''' The two-argument constructor sets only ControlID and FieldValue. ControlType, FieldName and
    ''' CategoryName stay Nothing, RequiredField stays False and CategoryColCount stays 0.
    ''' </summary>
    Public Class CustomField
        Public Sub New(ByVal pmName As String, ByVal pmValue As String)
            Me.ControlID = pmName
            Me.FieldValue = pmValue
        End Sub
        ''' <summary>
        ''' Sets every property, so use this form when the field will be rendered through CreateItem
        ''' and CreateCategory.
        ''' </summary>
        Public Sub New(ByVal pmControID As String, ByVal pmControlType As String, ByVal pmFieldName As String, ByVal pmFieldValue As String, ByVal pmRequired As Boolean, ByVal pmCategoryName As String, ByVal pmCategoryColumnCount As Integer)
            Me.ControlID = pmControID
            Me.ControlType = pmControlType
            Me.FieldName = pmFieldName
            Me.FieldValue = pmFieldValue
            Me.RequiredField = pmRequired
            Me.CategoryName = pmCategoryName
            Me.CategoryColCount = pmCategoryColumnCount
        End Sub
        ' Property ControlID is the Control unique ID component.
        Public Property ControlID As String
        ' Property ControlType is the Currently ("TextBox", "CheckBox", "DropDownList").
        Public Property ControlType As String
        ' Property FieldName is where the displayed field name of the current custom field.
        Public Property FieldName As String
        ' Property FieldValue is where inserting the displayed field value.
        Public Property FieldValue As String
        ' Property RequiredField is to mark if the custom field is required or not.
        Public Property RequiredField As Boolean
        ' Property CategoryName is where inserting category name.
        Public Property CategoryName As String
        ' Property CategoryColCount is where inserting category column count.
        Public Property CategoryColCount As Integer


    End Class

End Namespace
